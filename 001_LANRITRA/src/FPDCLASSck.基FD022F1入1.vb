Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Copies input rows from 入力WK into the 様式22HF1, 様式22HF12 and 様式22HF13 tables, using UPDATE
    ''' statements only, so each target row for the year, prefecture and insurer must already exist.
    ''' gINDX picks the two-digit column suffix, e.g. 2 turns H011 into H01102. gNO1 to gNO6 are the
    ''' kinds compared with column 24, and a row's kind decides which table and columns it writes.
    ''' The method returns False only when 入力WK is Nothing; any other failure throws.
    ''' </summary>
    Public Function 基FD022F1入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer _
                               , ByVal gNO3 As Integer, ByVal gNO4 As Integer, ByVal gNO5 As Integer _
                               , ByVal gNO6 As Integer) As Boolean
        ' The SQL text is rebuilt from empty for each of the three statements in a row, so nothing
        ' carries over between them.
        Dim s As String = ""
        ' This is the separator placed before each SET item. It is empty before the first item and
        ' a comma after that, so the list never starts with a comma.
        Dim バインド項目 As String = ""
        Dim 行数 As Integer

        基FD022F1入1 = False
        ' Column 21 must hold yyyyMMdd in its first eight characters, e.g. "20230401" becomes
        ' "2023/04/01". Shorter text makes Substring throw, and the whole call fails.
        Dim 年度 As String
        Try
            ' With no work array, the method returns before any SQL runs.
            If 入力WK Is Nothing Then
                基FD022F1入1 = False
                Exit Function
            End If

            ' 入力WK is indexed as (column, row), so its second dimension counts rows.
            For r = 0 To 入力WK.GetLength(1) - 1
                ' The first row with an empty column 0 ends the scan, so rows after a gap are
                ' never read.
                If 入力WK(0, r) Is Nothing OrElse 入力WK(0, r) = "" Then Exit For '行目にデータが無ければ抜ける

                年度 = 入力WK(21, r)
                年度 = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                ' A row is written only when column 25 is "2F1", column 24 equals one of the six
                ' kinds, and ワーク参照2 returns 1 for the year, prefecture and insurer in columns 21
                ' to 23. And does not short-circuit, so ワーク参照2 is called for every used row.
                ' Column 24 is compared with each kind separately, so equal kinds make one row
                ' fill several column sets.
                If 入力WK(25, r) = "2F1" And (入力WK(24, r) = gNO1 Or 入力WK(24, r) = gNO2 Or 入力WK(24, r) = gNO3 Or 入力WK(24, r) = gNO4 Or 入力WK(24, r) = gNO5 Or 入力WK(24, r) = gNO6) And
                      ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, r) & " AND TCD = " & 入力WK(22, r) & " AND HCD = " & 入力WK(23, r), 0) = 1 Then
                    バインド項目 = ""


                    バインド項目 = ""
                    ' The first statement targets 様式22HF1. It is filled by kind gNO1 and, for H041
                    ' only, by kind gNO3.
                    s = ""
                    s = s & "UPDATE 様式22HF1"
                    s = s & "   SET "
                    ' Every block tests column 24 again on its own, so the kind alone decides
                    ' which SET items appear.
                    If 入力WK(24, r) = gNO1 Then
                        ' H010 is the only text column. Its quotes are doubled and the value is
                        ' wrapped in single quotes. The later columns go through Val, so blank or
                        ' non-numeric input is written as 0, and "12abc" as 12.
                        s = s & バインド項目 & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, r), "'", "''") & "'"
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        ' Columns 2 to 12 of the row feed H011 to H020 and then H022, in order.
                        ' H021 is never set here.
                        s = s & バインド項目 & "H011" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H012" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H013" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H014" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H015" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H016" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H017" & Val(gINDX).ToString("00") & " = " & Val(入力WK(8, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H018" & Val(gINDX).ToString("00") & " = " & Val(入力WK(9, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H019" & Val(gINDX).ToString("00") & " = " & Val(入力WK(10, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H020" & Val(gINDX).ToString("00") & " = " & Val(入力WK(11, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO1 Then
                        s = s & バインド項目 & "H022" & Val(gINDX).ToString("00") & " = " & Val(入力WK(12, r))
                        バインド項目 = ","
                    End If
                    ' A gNO3 row takes H041 from column 12, the same column that a gNO1 row writes
                    ' to H022.
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H041" & Val(gINDX).ToString("00") & " = " & Val(入力WK(12, r))
                        バインド項目 = ","
                    End If
                    ' All three statements share this WHERE on year, prefecture and insurer.
                    ' Columns 22 and 23 are inserted as they stand, without quotes or Val.
                    s = s & " WHERE "
                    s = s & "年度 = '" & 年度 & "'"
                    s = s & " AND 都道府県番号 = " & 入力WK(22, r)
                    s = s & " AND 保険者番号 = " & 入力WK(23, r)
                    ' The statement runs only for kinds that added a SET item. Any other kind
                    ' would leave "SET  WHERE", which is not valid SQL.
                    If 入力WK(24, r) = gNO1 Or 入力WK(24, r) = gNO3 Then
                        行数 = DBC.ExecuteSql5(s)
                    End If
                    '↓分割保存時、入力無項目でもget、updateでエラー発生のため
                    バインド項目 = ""
                    ' The second statement targets 様式22HF12. Kinds gNO2, gNO3 and gNO4 each take
                    ' columns 4 to 7 into different column groups, and gNO3 also takes columns 8
                    ' to 11.
                    s = ""
                    s = s & "UPDATE 様式22HF12"
                    s = s & "   SET "
                    If 入力WK(24, r) = gNO2 Then
                        s = s & バインド項目 & "H023" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO2 Then
                        s = s & バインド項目 & "H024" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO2 Then
                        s = s & バインド項目 & "H025" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO2 Then
                        s = s & バインド項目 & "H026" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If
                    ' A gNO3 row writes H053 to H060 here after its H041 above. It is the only
                    ' kind that updates two tables, so it runs two statements.
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H053" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H054" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H055" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H056" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H057" & Val(gINDX).ToString("00") & " = " & Val(入力WK(8, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H058" & Val(gINDX).ToString("00") & " = " & Val(入力WK(9, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H059" & Val(gINDX).ToString("00") & " = " & Val(入力WK(10, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO3 Then
                        s = s & バインド項目 & "H060" & Val(gINDX).ToString("00") & " = " & Val(入力WK(11, r))
                        バインド項目 = ","
                    End If
                    ' A gNO4 row uses the same source columns 4 to 7 as gNO2 but lands in H063 to
                    ' H066.
                    If 入力WK(24, r) = gNO4 Then
                        s = s & バインド項目 & "H063" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO4 Then
                        s = s & バインド項目 & "H064" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO4 Then
                        s = s & バインド項目 & "H065" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO4 Then
                        s = s & バインド項目 & "H066" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If
                    s = s & " WHERE "
                    s = s & "年度 = '" & 年度 & "'"
                    s = s & " AND 都道府県番号 = " & 入力WK(22, r)
                    s = s & " AND 保険者番号 = " & 入力WK(23, r)
                    ' Only gNO2, gNO3 or gNO4 rows send this statement to the database.
                    If 入力WK(24, r) = gNO2 Or 入力WK(24, r) = gNO3 Or 入力WK(24, r) = gNO4 Then
                        行数 = DBC.ExecuteSql5(s)
                    End If

                    バインド項目 = ""
                    ' The third statement targets 様式22HF13. Here gNO5 fills H093 to H096 and gNO6
                    ' fills H113 to H116, both from columns 4 to 7.
                    s = ""
                    s = s & "UPDATE 様式22HF13"
                    s = s & "   SET "
                    If 入力WK(24, r) = gNO5 Then
                        s = s & バインド項目 & "H093" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO5 Then
                        s = s & バインド項目 & "H094" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO5 Then
                        s = s & バインド項目 & "H095" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO5 Then
                        s = s & バインド項目 & "H096" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If

                    ' gNO6 items follow any gNO5 items in the same list, so the separator already
                    ' covers the case where both kinds are equal.
                    If 入力WK(24, r) = gNO6 Then
                        s = s & バインド項目 & "H113" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO6 Then
                        s = s & バインド項目 & "H114" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO6 Then
                        s = s & バインド項目 & "H115" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, r))
                        バインド項目 = ","
                    End If
                    If 入力WK(24, r) = gNO6 Then
                        s = s & バインド項目 & "H116" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, r))
                        バインド項目 = ","
                    End If
                    s = s & " WHERE "
                    s = s & "年度 = '" & 年度 & "'"
                    s = s & " AND 都道府県番号 = " & 入力WK(22, r)
                    s = s & " AND 保険者番号 = " & 入力WK(23, r)
                    ' Only gNO5 and gNO6 rows run this statement.
                    If 入力WK(24, r) = gNO5 Or 入力WK(24, r) = gNO6 Then
                        行数 = DBC.ExecuteSql5(s)

                    End If
                End If
            Next
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception. True is set only after the loop ends without an exception.
            Throw New Exception("基FD022F1入1 " & ex.Message, ex)
        End Try
        基FD022F1入1 = True

    End Function

End Class
