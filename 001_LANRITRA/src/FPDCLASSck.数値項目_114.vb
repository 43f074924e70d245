' Validates numeric fields and copies rows of the shared work array 入力WK into three update tables,
' with at most one UPDATE per table for each qualifying row. 基FD022F1続入1 scans 入力WK column by
' column until it reaches an empty key. It keeps rows whose type is "2F5", whose code in field 24
' equals one of six caller-supplied codes, and for which ワーク参照2 reports a CONTL match, then builds
' SET lists whose column names end in the two-digit gINDX. 数値項目_114 checks every value spliced
' into SQL without quotes, so one non-numeric cell aborts the whole run through the catch wrapper.
Option Strict Off

Partial Public Class FPDCLASSck

    '        メモ　入力データ配置          0  1        2        3        4   5   6   7   8   9   10   11  12

    Private Function 数値項目_114(ByVal v As String) As String
        ' Checks that the trimmed text parses as a decimal under the invariant culture with Float
        ' style (sign, decimal point and exponent allowed, no thousands separator), then returns
        ' the trimmed text as written rather than a reformatted number, so " 1.5E3 " yields
        ' "1.5E3". Nothing or non-numeric text throws FormatException carrying the raw value.
        Dim d As Decimal
        If v Is Nothing OrElse Not Decimal.TryParse(v.Trim(), Global.System.Globalization.NumberStyles.Float, Global.System.Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("数値ではありません: " & v)
        End If
        Return v.Trim()
    End Function

#Region "基FD022F1続入1"
    ''' <summary>
    ''' Returns False only when 入力WK is Nothing; otherwise it returns True after the scan or throws.
    ''' gINDX picks the column suffix, and gNO1 to gNO6 pick which column set a row writes; if codes
    ''' repeat, one row matches several branches and their columns are combined.
    ''' </summary>
    Function 基FD022F1続入1(ByVal gINDX As Integer, ByVal gNO1 As Integer,
                        ByVal gNO2 As Integer, ByVal gNO3 As Integer,
                        ByVal gNO4 As Integer, ByVal gNO5 As Integer, ByVal gNO6 As Integer) As Boolean

        基FD022F1続入1 = False
        Try
            If 入力WK Is Nothing Then
                基FD022F1続入1 = False
                Exit Function
            End If

            Dim sql As String = ""
            Dim ret As Integer
            ' Rows are the second dimension of 入力WK and fields are the first index (0 to 25 are
            ' read), so each i is one input row.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1
                ' A Nothing or empty key in field 0 ends the scan, so any rows after the first
                ' blank one are never processed.
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If
                ' Field 21 must hold at least eight characters: "12345678" becomes "1234/56/78",
                ' while a shorter value throws ArgumentOutOfRangeException. This runs before the
                ' filter, so it applies to every row up to the blank key.
                Dim wval As String = 入力WK(21, i)
                Dim nendo As String = wval.Substring(0, 4) + "/" + wval.Substring(4, 2) + "/" + wval.Substring(6, 2)


                ' With Option Strict Off the string in field 24 is converted to a number to
                ' compare with the Integer codes, so "03" matches 3 and a non-numeric code throws.
                ' And, unlike AndAlso, evaluates every operand, so ワーク参照2 is called and fields 21
                ' to 23 must be numeric even for rows whose type is not "2F5". The lookup uses raw
                ' field 21, whereas the updates below use the slashed form.
                If 入力WK(25, i) = "2F5" And (入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " + 数値項目_114(入力WK(21, i)) + " AND " +
                           "TCD = " + 数値項目_114(入力WK(22, i)) + " AND " + "HCD = " + 数値項目_114(入力WK(23, i)), 0) = 1 Then

                    ' wH is the separator: empty before the first assignment and a comma
                    ' afterwards, so the list reads "A = x,B = y" with no leading comma. It is
                    ' reset before each statement.
                    Dim wH As String = ""
                    '''' 入力ワークから、該当欄をＳ
                    wH = ""
                    sql = ""
                    sql += "UPDATE 様式22HF1N"
                    sql += "   SET "

                    If 入力WK(24, i) = gNO1 Then
                        ' Each column name is a prefix plus gINDX padded to two digits, so gINDX 7
                        ' gives H01007 and 12 gives H01012; a value of 100 or more gives three
                        ' digits. H010 is the only text column, quoted with embedded single quotes
                        ' doubled; the others go in unquoted after the numeric check.
                        sql &= wH & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, i), "'", "''") & "'"
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H011" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(2, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H012" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(3, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H013" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H014" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H015" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H016" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H017" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(8, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H018" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(9, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H019" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(10, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        sql &= wH & "H020" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(11, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO1 Then
                        ' For gNO1, fields 1 to 11 map to H010 to H020 and field 12 goes to H022.
                        sql &= wH & "H022" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(12, i))
                        wH = ","
                    End If

                    ' gNO3 also uses field 12, here for H041 in the first table, in addition to
                    ' H053 to H060 in the second table below.
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H041" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(12, i))
                        wH = ","
                    End If


                    ' All three statements share this key: the slashed text from field 21, the
                    ' prefecture number from field 22 and the insurer number from field 23.
                    sql += " WHERE "
                    sql += "年度 = '" & Replace(nendo, "'", "''") & "'"
                    sql += " AND 都道府県番号 = " & 数値項目_114(入力WK(22, i))
                    sql += " AND 保険者番号 = " & 数値項目_114(入力WK(23, i))

                    ' Runs only when one of the branches above added a SET item; otherwise the
                    ' text would be "SET  WHERE" with nothing to assign.
                    If 入力WK(24, i) = gNO1 Or 入力WK(24, i) = gNO3 Then
                        ret = DBC.ExecuteSql5(sql)
                    End If

                    '''' ４７欄
                    '''' ４８欄
                    wH = ""
                    sql = ""
                    sql += "UPDATE 様式22HF12N"
                    sql += "   SET "
                    ' Fields 4 onward map into a separate range for each code: gNO2 maps fields 4
                    ' to 7 to H023 to H026, gNO3 maps fields 4 to 11 to H053 to H060, and gNO4
                    ' maps fields 4 to 7 to H063 to H066.
                    If 入力WK(24, i) = gNO2 Then
                        sql &= wH & "H023" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        sql &= wH & "H024" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        sql &= wH & "H025" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO2 Then
                        sql &= wH & "H026" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H053" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H054" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H055" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H056" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H057" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(8, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H058" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(9, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H059" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(10, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO3 Then
                        sql &= wH & "H060" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(11, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        sql &= wH & "H063" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        sql &= wH & "H064" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        sql &= wH & "H065" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO4 Then
                        sql &= wH & "H066" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If

                    sql += " WHERE "
                    sql += "年度 = '" & Replace(nendo, "'", "''") & "'"
                    sql += " AND 都道府県番号 = " & 数値項目_114(入力WK(22, i))
                    sql += " AND 保険者番号 = " & 数値項目_114(入力WK(23, i))

                    ' The same guard applies: this statement runs only for gNO2, gNO3 or gNO4
                    ' rows, which are the only ones that add columns to it.
                    If 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO4 Then
                        ret = DBC.ExecuteSql5(sql)
                    End If


                    '''' ４９欄
                    wH = ""
                    sql = ""
                    sql += "UPDATE 様式22HF13N"
                    sql += "   SET "
                    ' gNO5 maps fields 4 to 7 to H093 to H096, and gNO6 maps the same fields to
                    ' H113 to H116.
                    If 入力WK(24, i) = gNO5 Then
                        sql &= wH & "H093" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        sql &= wH & "H094" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        sql &= wH & "H095" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO5 Then
                        sql &= wH & "H096" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        sql &= wH & "H113" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(4, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        sql &= wH & "H114" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(5, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        sql &= wH & "H115" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(6, i))
                        wH = ","
                    End If
                    If 入力WK(24, i) = gNO6 Then
                        sql &= wH & "H116" & Val(gINDX).ToString("00") & " = " & 数値項目_114(入力WK(7, i))
                        wH = ","
                    End If

                    sql += " WHERE "
                    sql += "年度 = '" & Replace(nendo, "'", "''") & "'"
                    sql += " AND 都道府県番号 = " & 数値項目_114(入力WK(22, i))
                    sql += " AND 保険者番号 = " & 数値項目_114(入力WK(23, i))


                    ' A row matching only gNO1 issues just the first statement, and a gNO3 row
                    ' issues the first two.
                    If 入力WK(24, i) = gNO5 Or 入力WK(24, i) = gNO6 Then
                        ret = DBC.ExecuteSql5(sql)
                    End If

                End If
            Next


        Catch ex As Exception
            ' Any failure, whether parsing, the lookup or the database call, stops the scan at
            ' that row, and statements already sent for earlier rows are not undone here. The
            ' method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基FD022F1続入1 " & ex.Message, ex)
        End Try
        基FD022F1続入1 = True
    End Function
#End Region

End Class
