' Recounts, for each DIV 2 row of 月年有無表 in one facility and year range, which of 21 related tables
' still hold rows for that row's NENDO, TCD and HCD. Each flag FLG01 to FLG21 is set to 1 or 0,
' and the count of 1s is written to 削除後TOTAL. TOTAL is written back with its read value. Rows are
' read through the reader from ExecuteSql2, and one UPDATE per row is sent through ExecuteSql5
' while that reader is still open. Any error is rethrown with the function name prefixed, and the
' reader is disposed in every case.
Option Strict OFF
Option Explicit On

Imports System.Data.Odbc

Partial Public Class NanClass

    '******************************************************************************
    '　機能：納品月年度整理データを削除する（個人）
    '　引数：OdbcDbIf        : I  : DBインターフェイス
    '　　　：Integer         : I  : 対象施設
    '　　　：Integer         : I  : 対象保険者
    '　　　：Date            : I  : 対象開始年月
    '　　　：Date            : I  : 対象終了年月
    '　　　：Integer         : I  : 選択区分
    '　戻値：True:OK, False:NG
    '******************************************************************************
    Public Function NS削1(ByVal Db As OdbcDbIf, _
                         ByVal gTCD As Integer, _
                         ByVal gHCD As Integer, _
                         ByVal gSYYYY As Date, _
                         ByVal gEYYYY As Date, _
                         ByVal g選択 As Integer) As Boolean

        '変数定義
        Dim SQL As String = ""
        ' Declared outside the Try so that the Finally block can dispose it even when the query
        ' itself throws.
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim cCom As New ClsCommon

        Try
            '納品に存在している月年集計の月年度を検索します
            SQL = ""
            SQL = SQL & " SELECT * FROM 月年有無表 as t1"
            ' The dates are joined by VB's default Date-to-String conversion, so the literal's
            ' form follows the current culture. BETWEEN includes both the start and end years.
            SQL = SQL & "  WHERE t1.NENDO between '" & gSYYYY & "' AND '" & gEYYYY & "'"
            SQL = SQL & "    AND t1.TCD  = " & gTCD
            SQL = SQL & "    AND t1.DIV  = 2"
            ' g選択 is pasted in as a number. With 0, the first branch is true for every row. With
            ' 1, only rows whose insurer has SEL = 1 pass. Any other value matches no row, so
            ' nothing is updated.
            SQL = SQL & "    AND ((" & g選択 & " = 0) OR "
            ' This is a scalar subquery, so it must find at most one 保険者マスタ row per TCD/HCD. If it
            ' finds none, it yields NULL, the comparison is not true, and that row is left out
            ' under g選択 = 1.
            SQL = SQL & "         ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & " = 1))"
            OdbcReader = Db.ExecuteSql2(SQL, -1)
            ' With no matching rows the loop is skipped and the function still returns True.
            If OdbcReader.HasRows = True Then
                Do While OdbcReader.Read
                    ' Reset for each row. It counts how many flags are set to 1, so it ends
                    ' between 0 and 21.
                    Dim fcnt = 0
                    SQL = ""
                    SQL = SQL & "UPDATE 月年有無表"
                    SQL = SQL & "   SET "
                    ' The SET clause repeats NENDO, TCD and HCD with the values the WHERE clause
                    ' matches on, so the row's key does not change.
                    SQL = SQL & "   NENDO  = '" & OdbcReader.Item("NENDO") & "'"
                    SQL = SQL & "  ,TCD    = " & OdbcReader.Item("TCD")
                    SQL = SQL & "  ,HCD    = " & OdbcReader.Item("HCD")
                    SQL = SQL & "      ,FLG01 = "
                    ' Every block below follows this pattern: if Exist is True for the named table
                    ' with this row's NENDO, TCD and HCD, the flag is 1 and fcnt goes up by one;
                    ' otherwise the flag is 0. For example, if only NENA0 and NENB0 report rows,
                    ' FLG01 = FLG02 = 1, every other flag is 0, and 削除後TOTAL becomes 2.
                    If Exist(Db, 1, "NENA0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG02 = "
                    If Exist(Db, 1, "NENB0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG03 = "
                    If Exist(Db, 1, "NENB2", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG04 = "
                    If Exist(Db, 1, "NENC0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG05 = "
                    If Exist(Db, 1, "NEND0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG06 = "
                    If Exist(Db, 1, "NENE0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG07 = "
                    If Exist(Db, 1, "NENF0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG08 = "
                    If Exist(Db, 1, "NENG0", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG09 = "
                    ' The tables do not follow the flag numbers in name order: FLG09 maps to NENB3
                    ' and FLG21 to NENB02. A change must keep each flag paired with its own table.
                    If Exist(Db, 1, "NENB3", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG10 = "
                    If Exist(Db, 1, "NENE2", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG11 = "
                    If Exist(Db, 1, "NENE3", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG12 = "
                    ' The NENC02 to NENC05 and NENF02 to NENF05 tables are spread over FLG12 to
                    ' FLG20 in a mixed order. Read each flag's table name here rather than
                    ' assuming a sequence.
                    If Exist(Db, 1, "NENC02", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG13 = "
                    If Exist(Db, 1, "NENC03", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG14 = "
                    If Exist(Db, 1, "NENC04", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG15 = "
                    If Exist(Db, 1, "NENF02", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG16 = "
                    If Exist(Db, 1, "NENF03", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG17 = "
                    If Exist(Db, 1, "NENF04", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG18 = "
                    If Exist(Db, 1, "NENB4", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG19 = "
                    If Exist(Db, 1, "NENC05", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG20 = "
                    If Exist(Db, 1, "NENF05", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If
                    SQL = SQL & "      ,FLG21 = "
                    If Exist(Db, 1, "NENB02", "HCD", "NENDO = '" & OdbcReader.Item("NENDO") & "' And TCD = " & OdbcReader.Item("TCD") & " And HCD = " & OdbcReader.Item("HCD")) Then
                        SQL = SQL & "1"
                        fcnt = fcnt + 1
                    Else
                        SQL = SQL & "0"
                    End If

                    ' TOTAL is rewritten with the value just read, so only 削除後TOTAL reflects the
                    ' recount.
                    SQL = SQL & "      ,TOTAL = " & OdbcReader.Item("TOTAL")
                    SQL = SQL & "      ,削除後TOTAL = " & fcnt
                    ' The WHERE clause uses the same four columns as the read row. DIV here is
                    ' always 2 because of the SELECT filter.
                    SQL = SQL & " WHERE NENDO = '" & OdbcReader.Item("NENDO") & "'"
                    SQL = SQL & "   AND TCD   = " & OdbcReader.Item("TCD")
                    SQL = SQL & "   AND HCD   = " & OdbcReader.Item("HCD")
                    SQL = SQL & "   AND DIV   = " & OdbcReader.Item("DIV")
                    ' This runs on the same Db while OdbcReader is still being read. The loop
                    ' depends on that interface allowing a second command while a reader is open.
                    Db.ExecuteSql5(SQL, -1)
                Loop
            End If

        Catch ex As Exception
            ' The inner exception is kept as InnerException. Because errors are rethrown here,
            ' callers get either True or an exception, never False.
            Throw New Exception("NS削1 " & ex.Message, ex)

        Finally
            ' This runs on success and on error alike. The Nothing check covers the case where
            ' ExecuteSql2 threw before a reader was assigned.
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try

        ' Reached only when every UPDATE completed without an exception.
        Return True

    End Function

End Class
