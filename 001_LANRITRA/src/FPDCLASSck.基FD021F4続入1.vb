' Writes rows of the shared 入力WK work array into three form tables by building UPDATE statements
' as text. 基FD021F4続入1 walks the rows and keeps those whose column 25 is "1F8", whose column 24
' equals one of the six gNO codes and for which ワーク参照2 on CONTL returns 1. Each kept row gets up
' to three UPDATEs keyed on year, 都道府県番号 and 保険者番号. gINDX supplies the two-digit suffix of every
' target column. 数値項目_97 vets each numeric cell before it is spliced into the SQL, so one bad cell
' aborts the whole call.
Partial Public Class FPDCLASSck

#Region "共通領域"

#End Region
#Region "基FD021  要介護認定状況  (HTML:F4KN1,API:F42N1N,43N1N,TBL:21HF4N,42HF4N,43HF4N)"
    '基本情報
    Public Function 基FD021F4続入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer, gNO3 As Integer, gNO4 As Integer, gNO5 As Integer, gNO6 As Integer) As Boolean
        基FD021F4続入1 = False

        Try
            'データなしのチェック
            If 入力WK Is Nothing Then
                基FD021F4続入1 = False
                ' A missing work array returns False without touching the database, whereas an
                ' empty but allocated array falls through and returns True.
                Exit Function

            End If

            'SQL文の設定
            Dim SQL As String = ""

            Dim 行 As Integer

            ' The array is laid out as (column, row), so the second dimension counts rows and the
            ' first indexes fields such as 21 to 25.
            For 行 = 0 To 入力WK.GetLength(1) - 1

                ' The first row with a blank column 0 ends the scan, so any filled rows after a
                ' gap are never processed.
                If 入力WK(0, 行) Is Nothing OrElse 入力WK(0, 行) = "" Then
                    Exit For
                End If

                ' This runs before the filter, so every row up to the first blank one needs an
                ' eight-character date in column 21 or Substring throws; e.g. "20240401" becomes
                ' "2024/04/01" for the WHERE clause.
                Dim 年度 As String = 入力WK(21, 行)
                Dim nendo As String = 年度.Substring(0, 4) & "/" & 年度.Substring(4, 2) & "/" & 年度.Substring(6, 2)
                ' VB's And does not short-circuit, so ワーク参照2 is called and columns 21 to 23 are
                ' validated for every scanned row, even when column 25 is not "1F8".
                If 入力WK(25, 行) = "1F8" And (入力WK(24, 行) = gNO1 Or 入力WK(24, 行) = gNO2 Or 入力WK(24, 行) = gNO3 _
                    Or 入力WK(24, 行) = gNO4 Or 入力WK(24, 行) = gNO5 Or 入力WK(24, 行) = gNO6) _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_97(入力WK(21, 行)) & " AND TCD = " & 数値項目_97(入力WK(22, 行)) & " AND HCD = " & 数値項目_97(入力WK(23, 行)), 0) = 1 Then

                    ' カンマ stays empty until the first SET item is added, then becomes "," so later
                    ' items are separated without a leading comma.
                    Dim カンマ As String = ""
                    カンマ = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式21HF4N"
                    SQL = SQL & "   SET "

                    ' Val(gINDX).ToString("00") pads to two digits: gINDX 3 gives H01003, while 12
                    ' gives H01012; values over 99 yield three or more digits.
                    If 入力WK(24, 行) = gNO1 Then
                        ' Only this text field is quoted, with single quotes doubled; the numeric
                        ' fields that follow are inserted unquoted after 数値項目_97 has checked them.
                        SQL = SQL & カンマ & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, 行), "'", "''") & "'"
                        カンマ = ","
                    End If
                    ' For a gNO1 row, columns 1 to 11 map to H010 and H091 through H100 in order.
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H091" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(2, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H092" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H093" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(4, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H094" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(5, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H095" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H096" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(7, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H097" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(8, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H098" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H099" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(10, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO1 Then
                        SQL = SQL & カンマ & "H100" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(11, 行))
                        カンマ = ","
                    End If
                    ' The same three-key WHERE clause is repeated for all three tables, so each
                    ' UPDATE affects every row sharing that date, prefecture and insurer.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & Replace(nendo, "'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値項目_97(入力WK(22, 行))
                    SQL = SQL & " AND 保険者番号 = " & 数値項目_97(入力WK(23, 行))

                    ' The statement is built for every kept row but sent only for gNO1; for other
                    ' codes its SET list is empty and the text is discarded.
                    If 入力WK(24, 行) = gNO1 Then
                        Dim rtn As Integer = DBC.ExecuteSql5(SQL)
                    End If


                    カンマ = ""
                    SQL = ""
                    ' The gNO2 and gNO4 blocks copy only columns 3, 6 and 9, whereas gNO3 copies
                    ' columns 2 through 11.
                    SQL = SQL & "UPDATE 様式21HF42N"
                    SQL = SQL & "   SET "

                    If 入力WK(24, 行) = gNO2 Then
                        SQL = SQL & カンマ & "H112" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO2 Then
                        SQL = SQL & カンマ & "H115" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO2 Then
                        SQL = SQL & カンマ & "H118" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If

                    ' If two gNO parameters hold the same value, their SET items accumulate in
                    ' this one statement, and a match with gNO1 or gNO5 also triggers the other
                    ' tables' UPDATEs.
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H131" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(2, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H132" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H133" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(4, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H134" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(5, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H135" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H136" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(7, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H137" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(8, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H138" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H139" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(10, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO3 Then
                        SQL = SQL & カンマ & "H140" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(11, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO4 Then
                        SQL = SQL & カンマ & "H152" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO4 Then
                        SQL = SQL & カンマ & "H155" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO4 Then
                        SQL = SQL & カンマ & "H158" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & Replace(nendo, "'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値項目_97(入力WK(22, 行))
                    SQL = SQL & " AND 保険者番号 = " & 数値項目_97(入力WK(23, 行))

                    ' Run when the row's code is any of gNO2, gNO3 or gNO4, which are the only
                    ' codes that can have added SET items here.
                    If 入力WK(24, 行) = gNO2 Or 入力WK(24, 行) = gNO3 Or 入力WK(24, 行) = gNO4 Then
                        Dim rtn As Integer = DBC.ExecuteSql5(SQL)
                    End If


                    カンマ = ""
                    SQL = ""
                    ' Third table: gNO5 writes H172/H175/H178 and gNO6 writes H192/H195/H198, each
                    ' taken from columns 3, 6 and 9.
                    SQL = SQL & "UPDATE 様式21HF43N"
                    SQL = SQL & "   SET "

                    If 入力WK(24, 行) = gNO5 Then
                        SQL = SQL & カンマ & "H172" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO5 Then
                        SQL = SQL & カンマ & "H175" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO5 Then
                        SQL = SQL & カンマ & "H178" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO6 Then
                        SQL = SQL & カンマ & "H192" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(3, 行))
                        カンマ = ","
                    End If

                    If 入力WK(24, 行) = gNO6 Then
                        SQL = SQL & カンマ & "H195" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(6, 行))
                        カンマ = ","
                    End If
                    If 入力WK(24, 行) = gNO6 Then
                        SQL = SQL & カンマ & "H198" & Val(gINDX).ToString("00") & " = " & 数値項目_97(入力WK(9, 行))
                        カンマ = ","
                    End If

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & Replace(nendo, "'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値項目_97(入力WK(22, 行))
                    SQL = SQL & " AND 保険者番号 = " & 数値項目_97(入力WK(23, 行))


                    ' Statements already sent for earlier rows or tables are not undone here if a
                    ' later row throws.
                    If 入力WK(24, 行) = gNO5 Or 入力WK(24, 行) = gNO6 Then
                        Dim rtn As Integer = DBC.ExecuteSql5(SQL)
                    End If

                End If
            Next 行

        Catch ex As Exception
            ' Any failure, including Substring range errors and FormatException from 数値項目_97, is
            ' rethrown with the method name prefixed and the original kept as InnerException.
            Throw New Exception("基FD021F4続入1 " & ex.Message, ex)
        End Try

        基FD021F4続入1 = True

    End Function

    ''' <summary>
    ''' Returns the input string unchanged rather than the parsed Decimal, so the exact text, e.g. "
    ''' 1.5E2 ", is what reaches the SQL.
    ''' </summary>
    Private Shared Function 数値項目_97(値 As String) As String
        Dim 数値 As Decimal
        ' NumberStyles.Float accepts surrounding white space, a leading sign, a decimal point and
        ' an exponent, with '.' as separator under InvariantCulture; Nothing, an empty string,
        ' thousands separators or currency symbols all throw.
        If 値 Is Nothing OrElse Not Decimal.TryParse(値, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, 数値) Then
            Throw New FormatException("数値ではありません: " & 値)
        End If
        Return 値
    End Function

#End Region


End Class
