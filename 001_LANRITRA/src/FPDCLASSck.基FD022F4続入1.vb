' Copies rows of the shared 入力WK work array into three 様式22HF4 tables with UPDATE statements whose
' column names end in a two-digit suffix taken from gINDX. 基FD022F4続入1 walks the rows in order. It
' keeps only rows flagged "2F8" whose group number in field 24 matches one of six arguments and
' that ワーク参照2 accepts, and builds up to three statements for each such row, keyed by the 年度,
' 都道府県番号 and 保険者番号 columns. Two private helpers turn field text into SQL literals: SQL数値_134
' checks numbers and SQL文字列_134 quotes text. 入力WK must be filled before the call, and any failure
' is rethrown with the method name added in front.
Partial Public Class FPDCLASSck

#Region "基金"

    ''' <summary>
    ''' Returns False only when 入力WK is Nothing; otherwise it returns True after the loop, even if
    ''' no row matched. gNO1 selects the 様式22HF4N update, gNO2 to gNO4 the 様式22HF42N update, and
    ''' gNO5 and gNO6 the 様式22HF43N update. If two gNO arguments are equal, a matching row gets the
    ''' column sets of both, either merged into one statement or spread over two tables.
    ''' </summary>
    Public Function 基FD022F4続入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer, gNO3 As Integer, gNO4 As Integer, gNO5 As Integer, gNO6 As Integer) As Boolean
        Dim tmp_SQL As String
        Dim selYMD As String
        Dim rtnCD As Integer

        Try

            基FD022F4続入1 = False

            If 入力WK Is Nothing Then
                基FD022F4続入1 = False
                Exit Function
            End If

            tmp_SQL = ""

            ' Fields are indexed by the first dimension and rows by the second, so the loop runs
            ' across dimension 1. It stops at the first row whose field 0 is Nothing or empty, and
            ' rows after such a gap are never read.
            For RIDX As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, RIDX) Is Nothing Then
                    Exit For
                End If
                If 入力WK(0, RIDX) = "" Then
                    Exit For
                End If

                ' Field 21 must have at least eight characters or Substring throws. The raw value
                ' goes into the ワーク参照2 condition, while the slashed form goes into each WHERE
                ' clause as quoted text; for example, 12345678 becomes 1234/56/78.
                selYMD = 入力WK(21, RIDX)
                selYMD = selYMD.Substring(0, 4) & "/" & selYMD.Substring(4, 2) & "/" & selYMD.Substring(6, 2)

                '●基金（１）
                If 入力WK(25, RIDX) = "2F8" And (入力WK(24, RIDX) = gNO1 Or 入力WK(24, RIDX) = gNO2 Or 入力WK(24, RIDX) = gNO3 Or 入力WK(24, RIDX) = gNO4 Or 入力WK(24, RIDX) = gNO5 Or 入力WK(24, RIDX) = gNO6) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, RIDX) &
                                          " AND TCD = " & 入力WK(22, RIDX) &
                                          " AND HCD = " & 入力WK(23, RIDX), 0) = 1 Then

                    ' Rows get here only if field 25 is "2F8", field 24 numerically equals one of
                    ' gNO1 to gNO6, and ワーク参照2 returns 1 for the row's year, prefecture and
                    ' insurer. The conditions are joined with And, not AndAlso, so ワーク参照2 is
                    ' called for every row whatever fields 24 and 25 hold.
                    Dim strhcd As String

                    '一括更新（１）
                    Dim updHANI As String = ""
                    ' updHANI is the separator written before each assignment. It is empty for the
                    ' first assignment and a comma after that, so the SET list never starts with a
                    ' comma. updHANI and tmp_SQL are reset before each of the three statements.
                    updHANI = ""
                    tmp_SQL = ""

                    ' Each column name is a prefix plus gINDX formatted as two digits. For
                    ' example, gINDX 7 gives H01007 and gINDX 12 gives H01012; values of 100 or
                    ' more give three digits.
                    Const updTBL1 As String = "様式22HF4N"
                    Const updCLN1 As String = "H010"
                    Const updCLN2 As String = "H091"
                    Const updCLN3 As String = "H092"
                    Const updCLN4 As String = "H093"
                    Const updCLN5 As String = "H094"
                    Const updCLN6 As String = "H095"
                    Const updCLN7 As String = "H096"
                    Const updCLN8 As String = "H097"
                    Const updCLN9 As String = "H098"
                    Const updCLN10 As String = "H099"
                    Const updCLN11 As String = "H100"

                    tmp_SQL = tmp_SQL & "UPDATE " & updTBL1

                    tmp_SQL = tmp_SQL & "   SET "

                    '都道府県番号
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN1 & Val(gINDX).ToString("00")
                        ' Field 1 is written as quoted text, while every other figure goes through
                        ' SQL数値_134 unquoted.
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL文字列_134(入力WK(1, RIDX))
                        updHANI = ","
                    Else
                    End If

                    '平均在職期間（全体）
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN2 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(2, RIDX))
                        updHANI = ","
                    Else
                    End If

                    '平均受給期間（全体）
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN3 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If

                    '０～２年未満
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN4 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(4, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN5 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(5, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN6 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN7 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(7, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN8 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(8, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN9 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN10 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(10, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO1 Then
                        strhcd = updCLN11 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(11, RIDX))
                        updHANI = ","
                    Else
                    End If

                    ' The row is located by the formatted year plus prefecture (field 22) and
                    ' insurer (field 23). Both must be numeric, or SQL数値_134 throws.
                    tmp_SQL = tmp_SQL & " WHERE "
                    ' The WHERE clause is built, and fields 22 and 23 are checked, for every
                    ' qualifying row, even when the row's group leaves this statement unexecuted.
                    tmp_SQL = tmp_SQL & "年度 = " & SQL文字列_134(selYMD)
                    tmp_SQL = tmp_SQL & " AND 都道府県番号 = " & SQL数値_134(入力WK(22, RIDX))
                    tmp_SQL = tmp_SQL & " AND 保険者番号 = " & SQL数値_134(入力WK(23, RIDX))
                    If 入力WK(24, RIDX) = gNO1 Then        '表の上は更新単位が違う
                        ' Runs only for gNO1, the same guard as every SET entry above. A row from
                        ' another group therefore never sends the bare "SET  WHERE" text.
                        rtnCD = DBC.ExecuteSql5(tmp_SQL)
                    Else
                    End If

                    '別シート
                    '一括更新（２）
                    updHANI = ""
                    tmp_SQL = ""

                    ' 様式22HF42N receives three groups in one shared statement. gNO2 writes fields
                    ' 3, 6 and 9 into H112, H115 and H118.
                    Const updTBL21 As String = "様式22HF42N"
                    Const updCLN12 As String = "H112"
                    Const updCLN13 As String = "H115"
                    Const updCLN14 As String = "H118"

                    tmp_SQL = tmp_SQL & "UPDATE " & updTBL21

                    tmp_SQL = tmp_SQL & "   SET "

                    '０～２年未満）
                    If 入力WK(24, RIDX) = gNO2 Then
                        strhcd = updCLN12 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO2 Then
                        strhcd = updCLN13 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO2 Then
                        strhcd = updCLN14 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If

                    ' gNO3 maps fields 2 to 11 onto the consecutive columns H131 to H140.
                    Const updCLN15 As String = "H131"
                    Const updCLN16 As String = "H132"
                    Const updCLN17 As String = "H133"
                    Const updCLN18 As String = "H134"
                    Const updCLN19 As String = "H135"
                    Const updCLN20 As String = "H136"
                    Const updCLN21 As String = "H137"
                    Const updCLN22 As String = "H138"
                    Const updCLN23 As String = "H139"
                    Const updCLN24 As String = "H140"

                    '（３）実際の事業主数未満
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN15 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(2, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN16 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN17 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(4, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN18 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(5, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN19 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN20 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(7, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN21 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(8, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN22 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN23 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(10, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO3 Then
                        strhcd = updCLN24 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(11, RIDX))
                        updHANI = ","
                    Else
                    End If

                    Const updCLN25 As String = "H152"
                    Const updCLN26 As String = "H155"
                    Const updCLN27 As String = "H158"

                    ' gNO4 uses fields 3, 6 and 9 like gNO2, but writes them into H152, H155 and
                    ' H158 of the same statement.
                    If 入力WK(24, RIDX) = gNO4 Then
                        strhcd = updCLN25 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO4 Then
                        strhcd = updCLN26 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO4 Then
                        strhcd = updCLN27 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If

                    tmp_SQL = tmp_SQL & " WHERE "
                    tmp_SQL = tmp_SQL & "年度 = " & SQL文字列_134(selYMD)
                    tmp_SQL = tmp_SQL & " AND 都道府県番号 = " & SQL数値_134(入力WK(22, RIDX))
                    tmp_SQL = tmp_SQL & " AND 保険者番号 = " & SQL数値_134(入力WK(23, RIDX))
                    ' Runs when any of the three groups that fill this SET list matched, so the
                    ' list is never empty at this point.
                    If 入力WK(24, RIDX) = gNO2 Or 入力WK(24, RIDX) = gNO3 Or 入力WK(24, RIDX) = gNO4 Then        '表の上は更新単位が違う
                        rtnCD = DBC.ExecuteSql5(tmp_SQL)
                    Else
                    End If


                    '一括更新（３）
                    updHANI = ""
                    tmp_SQL = ""

                    ' 様式22HF43N takes fields 3, 6 and 9 into H172, H175 and H178 for gNO5, or into
                    ' H192, H195 and H198 for gNO6.
                    Const updTBL51 As String = "様式22HF43N"
                    Const updCLN28 As String = "H172"
                    Const updCLN29 As String = "H175"
                    Const updCLN30 As String = "H178"

                    tmp_SQL = tmp_SQL & "UPDATE " & updTBL51

                    tmp_SQL = tmp_SQL & "   SET "

                    If 入力WK(24, RIDX) = gNO5 Then
                        strhcd = updCLN28 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO5 Then
                        strhcd = updCLN29 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO5 Then
                        strhcd = updCLN30 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If

                    Const updCLN31 As String = "H192"
                    Const updCLN32 As String = "H195"
                    Const updCLN33 As String = "H198"

                    If 入力WK(24, RIDX) = gNO6 Then
                        strhcd = updCLN31 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(3, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO6 Then
                        strhcd = updCLN32 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(6, RIDX))
                        updHANI = ","
                    Else
                    End If
                    If 入力WK(24, RIDX) = gNO6 Then
                        strhcd = updCLN33 & Val(gINDX).ToString("00")
                        tmp_SQL = tmp_SQL & updHANI & strhcd & " = " & SQL数値_134(入力WK(9, RIDX))
                        updHANI = ","
                    Else
                    End If

                    tmp_SQL = tmp_SQL & " WHERE "
                    tmp_SQL = tmp_SQL & "年度 = " & SQL文字列_134(selYMD)
                    tmp_SQL = tmp_SQL & " AND 都道府県番号 = " & SQL数値_134(入力WK(22, RIDX))
                    tmp_SQL = tmp_SQL & " AND 保険者番号 = " & SQL数値_134(入力WK(23, RIDX))
                    ' Only gNO5 and gNO6 add entries to this SET list, which matches this guard.
                    If 入力WK(24, RIDX) = gNO5 Or 入力WK(24, RIDX) = gNO6 Then        '表の上は更新単位が違う
                        rtnCD = DBC.ExecuteSql5(tmp_SQL)
                    Else
                    End If

                End If
            Next

        Catch ex As Exception
            ' Any failure ends the loop, for example a short field 21, a non-numeric figure, a
            ' non-numeric field 24 or a database error. It is rethrown with the method name in
            ' front and the original kept as InnerException. Statements already run for earlier
            ' rows are not undone here.
            Throw New Exception("基FD022F4続入1 " & ex.Message, ex)
        End Try

        基FD022F4続入1 = True

    End Function

    ''' <summary>
    ''' Checks that value parses as a Decimal under the invariant culture with NumberStyles.Float.
    ''' That style allows a sign, a decimal point, an exponent and surrounding whitespace, but no
    ''' thousands separators. The original text is returned unchanged, so "1.5e2" reaches the SQL as
    ''' written rather than as 150. Nothing, empty text or "1,000" raise FormatException.
    ''' </summary>
    Private Shared Function SQL数値_134(value As String) As String
        Dim parsed As Decimal
        If value Is Nothing OrElse Not Decimal.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, parsed) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        Return value
    End Function

    ''' <summary>
    ''' Wraps the text in single quotes and doubles each embedded quote, so a'b becomes 'a''b'.
    ''' Nothing is treated as empty text.
    ''' </summary>
    Private Shared Function SQL文字列_134(value As String) As String
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function

#End Region

End Class
