' Copies rows of input data from the shared 2-D array 入力WK into three database tables by building
' and running UPDATE statements. Each column of 入力WK, up to the first blank marker in row 0, is
' checked in three ways: row 25 must be "4F8", row 24 must match one of six caller numbers, and a
' ワーク参照2 lookup must return 1. Which gNO matched decides the target table and its columns, and
' gINDX adds a two-digit suffix to every column name. The statements are keyed on year, prefecture
' number and insurer number. The helpers 数値句 and 文字句 check numeric text and double quotes before
' each value is joined into the SQL text.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when 入力WK is Nothing. Otherwise it returns True after the last column, or
    ''' throws a wrapped exception. gNO1–gNO6 are compared with the text in row 24, so equal gNO
    ''' values send one column to more than one column group.
    ''' </summary>
    Public Function 基FD024F4続入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer, gNO3 As Integer, gNO4 As Integer, gNO5 As Integer, gNO6 As Integer) As Boolean
        Dim SQL As String = ""

        Dim updWk As String = ""
        Dim INDX As Integer

        Try

            ' With no input array, nothing is read or written and the caller gets False instead of
            ' an exception.
            If 入力WK Is Nothing Then
                基FD024F4続入1 = False
                Exit Function
            End If

            ' The second dimension holds one input record per column, and the first index picks a
            ' fixed field: rows 1–14 are values, and rows 21–25 are year, prefecture, insurer,
            ' code and type.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                ' The first Nothing or empty row-0 cell ends the run, and any filled columns after
                ' it are ignored.
                If 入力WK(0, i) Is Nothing Then Exit For
                If 入力WK(0, i) = "" Then Exit For

                ' Every column up to the marker reaches the filter below. That filter uses And
                ' rather than AndAlso, so ワーク参照2 is called and 数値句 checks rows 21, 22 and 23 even
                ' when row 25 is not "4F8". A non-numeric value there throws and aborts the whole
                ' call.
                Dim 和暦 As String = 入力WK(21, i)
                ' Row 21 must have at least eight characters, or Substring throws. For example,
                ' "12345678" becomes "1234/56/78", and this slash form is what the WHERE clauses
                ' compare with 年度.
                Dim 西暦 As String
                西暦 = 和暦.Substring(0, 4) & "/" & 和暦.Substring(4, 2) & "/" & 和暦.Substring(6, 2)


                '****************************************************************************************
                If (入力WK(25, i) = "4F8") And
                    ((入力WK(24, i) = gNO1) Or (入力WK(24, i) = gNO2) Or (入力WK(24, i) = gNO3) Or (入力WK(24, i) = gNO4) Or (入力WK(24, i) = gNO5) Or (入力WK(24, i) = gNO6)) And
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 数値句(入力WK(21, i)) & " AND TCD = " & 数値句(入力WK(22, i)) & " AND HCD = " & 数値句(入力WK(23, i)), 0) = 1 Then

                    '****************************************************************************************

                    updWk = ""
                    ' A column gets here only when row 25 is "4F8", row 24 equals one of
                    ' gNO1–gNO6, and ワーク参照2 returns 1. VB compares the String cell with the
                    ' Integer parameters as numbers.
                    updWk = ""
                    SQL = ""
                    ' updWk is "" until the first assignment is added and "," afterwards, so the
                    ' SET list has commas only between items.
                    SQL = SQL & "UPDATE 様式24HF04N"
                    SQL = SQL & "   SET "

                    If 入力WK(24, i) = gNO1 Then
                        ' The column name is the prefix plus gINDX formatted as "00". For example,
                        ' gINDX 3 gives H01003 and 12 gives H01012, while 100 or more gives three
                        ' digits. Row 1 is the only gNO1 value written as quoted text.
                        SQL = SQL & updWk & "H010" & CStr(Val(gINDX).ToString("00")) & " = '" & 文字句(入力WK(1, i)) & "'" '(10)数量(H)
                        updWk = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        ' The remaining gNO1 columns take rows 2 through 14 in order and write
                        ' them unquoted, after 数値句 has checked that each is numeric.
                        SQL = SQL & updWk & "H091" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(2, i)) & "" '被保険者数
                        updWk = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H211" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(3, i)) & "" ' 被保険者平均在籍月数
                        updWk = ","
                    End If

                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H092" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" '加入者数
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO1 Then
                        '前期高齢者前期納付金額、後期支援金額の合算
                        SQL = SQL & updWk & "H093" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(5, i)) & "" 'H093(7)前期高齢者納付金額(H) & 後期高齢者支援金額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H094" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(6, i)) & "" 'H094(21)精神・結核に係る給付費(H)
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H212" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(7, i)) & "" '(11)後期実績(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H095" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" 'H095(11)流行初期医療確保拠出金額・調整率（率）(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H096" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(9, i)) & "" '(12)流行初期医療確保拠出金額・調整率（金額）(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H097" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(10, i)) & "" 'H097((12)+(13)+(17))出産育児一時金等拠出・助成金額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H213" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(11, i)) & "" ' (16)保健施設利用者負担額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H098" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" 'H098((12)+(13)+(14)+(18)+(21))率（(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H099" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(13, i)) & "" 'H099((12)+(13)+(14)+(18)+(21))金額（(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO1 Then
                        SQL = SQL & updWk & "H100" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(14, i)) & "" '(17)後期支援金額、納付金額の加算率(H)
                        updWk = ","
                    End If




                    ' The three key values are appended the same way for every statement. 年度 gets
                    ' the slash form as quoted text, while the ワーク参照2 filter used raw row 21 as a
                    ' number.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 文字句(西暦) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値句(入力WK(22, i))
                    SQL = SQL & " AND 保険者番号 = " & 数値句(入力WK(23, i))

                    '****************************************************************************************

                    If 入力WK(24, i) = gNO1 Then
                        ' For any code other than gNO1, this statement has an empty SET list and
                        ' is not run.
                        INDX = DBC.ExecuteSql5(SQL)
                    End If

                    updWk = ""
                    SQL = ""
                    ' One table serves gNO2, gNO4 and gNO5. If two of those numbers are equal,
                    ' both groups add to the same SET list, and the comma rule keeps the list well
                    ' formed.
                    SQL = SQL & "UPDATE 様式24HF042N"
                    SQL = SQL & "   SET "

                    If 入力WK(24, i) = gNO2 Then
                        ' gNO2 reads only rows 4, 8 and 12.
                        SQL = SQL & updWk & "H112" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" '(9)被保険者数(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO2 Then
                        SQL = SQL & updWk & "H115" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" '(15)特定健康診査等負担金(H)
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO2 Then
                        SQL = SQL & updWk & "H118" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" 'H118(17)（(13)+(14)+(15)+(16))率（(H)
                        updWk = ","
                    End If


                    If 入力WK(24, i) = gNO4 Then
                        ' gNO4 takes rows 2 through 14, a wider set than gNO2 or gNO5.
                        SQL = SQL & updWk & "H131" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(2, i)) & "" '(1)被保険者数(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H221" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(3, i)) & "" ' (1)被保険者団体委託事業運営費(E)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H132" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" '(2)被扶養者数(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H133" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(5, i)) & "" '(3)保険料収入額のうち始期年月日報告分(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H134" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(6, i)) & "" '(19)保健事業運営基礎額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H222" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(7, i)) & "" '(11)被扶養者数(E)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H135" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" 'H135         (11)その他収入額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H136" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(9, i)) & "" 'H136         (12)未就学者の療養給付費等拠出金額・特定健康診査等負担金額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H137" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(10, i)) & "" 'H137         (13)前期高齢者交付金に係る(H)(14)合算
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H223" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(11, i)) & "" 'H223         (15)後期高齢者支援金額(E)
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H138" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" ' H138         (12)⇒(14)（精神・結核に係る額は除く）率（(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H139" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(13, i)) & "" 'H139         (12)⇒(14)（精神・結核に係る額は除く）金額
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO4 Then
                        SQL = SQL & updWk & "H140" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(14, i)) & "" 'H140         (20)保健事業運営基礎額に係る加算率(H)
                        updWk = ","

                    End If


                    If 入力WK(24, i) = gNO5 Then
                        ' gNO5 reads the same rows 4, 8 and 12 as gNO2 but writes them to H152,
                        ' H155 and H158.
                        SQL = SQL & updWk & "H152" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" '(8)被扶養者数(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO5 Then
                        SQL = SQL & updWk & "H155" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" 'H155         (13)その他収入額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO5 Then
                        SQL = SQL & updWk & "H158" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" ' H158         (16)（(10)+(11)+(12)+(13)+(14)+(15)）率（(H)
                        updWk = ","

                    End If

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 文字句(西暦) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値句(入力WK(22, i))
                    SQL = SQL & " AND 保険者番号 = " & 数値句(入力WK(23, i))

                    If 入力WK(24, i) = gNO2 Or 入力WK(24, i) = gNO4 Or 入力WK(24, i) = gNO5 Then
                        ' This runs only when one of the three groups added columns. If gNO1 also
                        ' equals one of them, the same input column updates two tables.
                        INDX = DBC.ExecuteSql5(SQL)
                    End If



                    updWk = ""
                    SQL = ""
                    ' The third statement targets the table shared by gNO3 and gNO6, with the same
                    ' key clause as the others.
                    SQL = SQL & "UPDATE 様式24HF043N"
                    SQL = SQL & "   SET "

                    If 入力WK(24, i) = gNO3 Then
                        SQL = SQL & updWk & "H172" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" '(9)被保険者数(H)
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO3 Then
                        SQL = SQL & updWk & "H175" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" 'H175(15)特定健康診査等負担金(H)
                        updWk = ","

                    End If

                    If 入力WK(24, i) = gNO3 Then
                        SQL = SQL & updWk & "H178" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" '(17)（(13)+(14)+(15)+(16)）率（(H)
                        updWk = ","

                    End If

                    '**************************************************
                    If 入力WK(24, i) = gNO6 Then
                        ' gNO6 reads rows 4, 8 and 12, the same rows gNO3 uses, and writes them to
                        ' the H19x columns.
                        SQL = SQL & updWk & "H192" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(4, i)) & "" 'H192        (9)被保険者数(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO6 Then
                        SQL = SQL & updWk & "H195" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(8, i)) & "" 'H195         (13)その他収入額(H)
                        updWk = ","

                    End If
                    If 入力WK(24, i) = gNO6 Then
                        SQL = SQL & updWk & "H198" & CStr(Val(gINDX).ToString("00")) & " = " & 数値句(入力WK(12, i)) & "" 'H198         (16)（(10)+(11)+(12)+(13)+(14)+(15)）率（(H)
                        updWk = ","

                    End If
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 文字句(西暦) & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値句(入力WK(22, i))
                    SQL = SQL & " AND 保険者番号 = " & 数値句(入力WK(23, i))

                    If 入力WK(24, i) = gNO3 Or 入力WK(24, i) = gNO6 Then
                        ' At most one statement per table is run for each input column.
                        INDX = DBC.ExecuteSql5(SQL)
                    End If

                End If


            Next    'i For

        Catch ex As Exception
            ' Wraps any failure, such as a short row 21, a non-numeric cell or a database error,
            ' with the method name as a prefix and keeps the original as InnerException. This
            ' method issues no rollback for statements already run for earlier columns.
            Throw New Exception("基FD024F4続入1 " & ex.Message, ex)
        End Try
        基FD024F4続入1 = True
    End Function

    ''' <summary>
    ''' Checks the text with the Float style under the invariant culture and returns the original
    ''' text unchanged. " 12 " and "1.5e3" pass as written, while "1,000", "" and Nothing throw
    ''' FormatException.
    ''' </summary>
    Private Shared Function 数値句(値 As String) As String
        Dim 数 As Double
        If 値 Is Nothing OrElse Not Double.TryParse(値, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, 数) Then
            Throw New FormatException("数値ではありません: " & 値)
        End If
        Return 値
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example O'B
    ''' becomes O''B. Nothing becomes "" instead of throwing.
    ''' </summary>
    Private Shared Function 文字句(値 As String) As String
        If 値 Is Nothing Then Return ""
        Return 値.Replace("'", "''")
    End Function

End Class
