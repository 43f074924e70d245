' Copies rows from the shared two-dimensional 入力WK array into three update targets, 様式21HF4,
' 様式21HF42 and 様式21HF43, choosing the target and the columns by the number in field 24 of each
' row. A row qualifies only when field 25 is "1F4", field 24 equals one of gNO1 to gNO6, and
' ワーク参照2 returns 1 for a CONTL lookup built from the row's fields 21 to 23. Column names end in
' gINDX as two digits, so one call fills one index of each column group. Every numeric value
' passes through SQL数値_92 before it is concatenated into SQL text, and any failure is rethrown
' with the method name in front.
Imports System.Globalization

Partial Public Class FPDCLASSck

    '郡市区別
    Public Function 基FD021F4入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer,
                                ByVal gNO4 As Integer, ByVal gNO5 As Integer, ByVal gNO6 As Integer) As Boolean
        Dim COUNT As Integer
        Dim SQLNO As Integer
        Dim SQL As String
        Dim COMMA As String
        ' Holds the slash-separated form of field 21 that the WHERE clause of all three updates
        ' compares with 年度.
        Dim W_NENDO As String

        Try
            基FD021F4入1 = False

            ' With no work array the method returns False and touches no table; True is returned
            ' only after the loop finishes without an exception.
            If 入力WK Is Nothing Then
                Exit Function
            End If

            SQL = ""

            ' The second dimension indexes rows and the first indexes fields, so 入力WK(f, COUNT) is
            ' field f of row COUNT.
            For COUNT = 0 To 入力WK.GetLength(1) - 1
                ' The scan ends at the first row whose field 0 is empty, so rows after such a gap
                ' are never read.
                If 入力WK(0, COUNT) Is Nothing OrElse 入力WK(0, COUNT) = "" Then Exit For

                W_NENDO = 入力WK(21, COUNT)

                ' Field 21 must hold at least eight characters, for example "12345678" becomes
                ' "1234/56/78"; a shorter or Nothing value throws and ends the whole run.
                W_NENDO = W_NENDO.Substring(0, 4) & "/" & W_NENDO.Substring(4, 2) & "/" & W_NENDO.Substring(6, 2)

                ' And and Or do not short-circuit, so the lookup and the SQL数値_92 checks on fields 21
                ' to 23 run for every row, even one whose type is not 1F4. A non-numeric value
                ' there throws and stops the whole run. Field 24 is compared with Integer
                ' parameters, so it must convert to a number.
                If 入力WK(25, COUNT) = "1F4" And
                   (入力WK(24, COUNT) = gNO1 Or 入力WK(24, COUNT) = gNO2 Or 入力WK(24, COUNT) = gNO3 Or 入力WK(24, COUNT) = gNO4 Or 入力WK(24, COUNT) = gNO5 Or 入力WK(24, COUNT) = gNO6) And
                   ワーク参照2("CONTL", "SEL", "NENDO = " & SQL数値_92(入力WK(21, COUNT)) & " AND TCD = " & SQL数値_92(入力WK(22, COUNT)) & " AND HCD = " & SQL数値_92(入力WK(23, COUNT)), 0) = 1 Then

                    COMMA = ""

                    ' COMMA stays empty until the first SET item is appended and is then ",", so
                    ' items join without a leading separator.
                    COMMA = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式21HF4"
                    SQL = SQL & "   SET "

                    '---------------------------------
                    '１．最初の広域連合（障害）
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO1 Then
                        ' The suffix is gINDX padded to two digits, so gINDX 7 gives column
                        ' H01007. Field 1 is the only value written as quoted text, with each
                        ' single quote doubled; all other fields go in as checked numbers.
                        SQL = SQL & COMMA & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, COUNT), "'", "''") & "'"
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H091" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(2, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H092" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H093" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(4, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H094" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(5, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H095" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H096" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(7, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H097" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(8, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H098" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H099" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(10, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO1 Then
                        SQL = SQL & COMMA & "H100" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(11, COUNT))
                        COMMA = ","
                    End If

                    '機能ﾊﾟﾗﾒﾀｰ設定SQL:WHERE
                    SQL = SQL & " WHERE "
                    ' Here field 21 is compared as quoted slash text, while the CONTL lookup above
                    ' passes the same field unformatted as a number.
                    SQL = SQL & "年度 = '" & W_NENDO & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_92(入力WK(22, COUNT))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_92(入力WK(23, COUNT))

                    'ＳＱＬ実行
                    If 入力WK(24, COUNT) = gNO1 Then
                        ' The statement runs only for a gNO1 row, since otherwise its SET list is
                        ' empty; for other rows the text is built and then overwritten.
                        SQLNO = DBC.ExecuteSql5(SQL)
                    End If

                    COMMA = ""
                    SQL = ""
                    ' 様式21HF42 is shared by gNO2, gNO3 and gNO4. If two of these parameters hold
                    ' the same number, a row gets both column sets in this one statement.
                    SQL = SQL & "UPDATE 様式21HF42"
                    SQL = SQL & "   SET "

                    '---------------------------------
                    '２．最初の広域連合（でんかん）
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO2 Then
                        SQL = SQL & COMMA & "H112" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO2 Then
                        SQL = SQL & COMMA & "H115" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO2 Then
                        SQL = SQL & COMMA & "H118" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If

                    '---------------------------------
                    '３．諸富町
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO3 Then
                        ' The gNO3 group writes all ten fields 2 to 11 into H131 to H140, while
                        ' the gNO2 and gNO4 groups take only fields 3, 6 and 9.
                        SQL = SQL & COMMA & "H131" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(2, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H132" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H133" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(4, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H134" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(5, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H135" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H136" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(7, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H137" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(8, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H138" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H139" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(10, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO3 Then
                        SQL = SQL & COMMA & "H140" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(11, COUNT))
                        COMMA = ","
                    End If

                    '---------------------------------
                    '４．山香町
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO4 Then
                        SQL = SQL & COMMA & "H152" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO4 Then
                        SQL = SQL & COMMA & "H155" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO4 Then
                        SQL = SQL & COMMA & "H158" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If

                    '機能ﾊﾟﾗﾒﾀｰ設定SQL:WHERE
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & W_NENDO & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_92(入力WK(22, COUNT))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_92(入力WK(23, COUNT))

                    'ＳＱＬ実行
                    If 入力WK(24, COUNT) = gNO2 Or 入力WK(24, COUNT) = gNO3 Or 入力WK(24, COUNT) = gNO4 Then
                        ' Runs when any of the three groups added a SET item, which keeps an empty
                        ' SET list from reaching the database.
                        SQLNO = DBC.ExecuteSql5(SQL)
                    End If

                    COMMA = ""
                    SQL = ""
                    ' 様式21HF43 takes the gNO5 and gNO6 groups, each writing fields 3, 6 and 9 into
                    ' columns whose number ends in 2, 5 and 8.
                    SQL = SQL & "UPDATE 様式21HF43"
                    SQL = SQL & "   SET "

                    '---------------------------------
                    '４．最終の案分元の広域連合
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO5 Then
                        SQL = SQL & COMMA & "H172" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO5 Then
                        SQL = SQL & COMMA & "H175" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO5 Then
                        SQL = SQL & COMMA & "H178" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If

                    '---------------------------------
                    '５．最終の案分先の広域連合
                    '---------------------------------
                    If 入力WK(24, COUNT) = gNO6 Then
                        SQL = SQL & COMMA & "H192" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(3, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO6 Then
                        SQL = SQL & COMMA & "H195" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(6, COUNT))
                        COMMA = ","
                    End If
                    If 入力WK(24, COUNT) = gNO6 Then
                        SQL = SQL & COMMA & "H198" & Val(gINDX).ToString("00") & " = " & SQL数値_92(入力WK(9, COUNT))
                        COMMA = ","
                    End If

                    '機能ﾊﾟﾗﾒﾀｰ設定SQL:WHERE
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & W_NENDO & "'"
                    SQL = SQL & " AND 都道府県番号 = " & SQL数値_92(入力WK(22, COUNT))
                    SQL = SQL & " AND 保険者番号 = " & SQL数値_92(入力WK(23, COUNT))

                    'ＳＱＬ実行
                    If 入力WK(24, COUNT) = gNO5 Or 入力WK(24, COUNT) = gNO6 Then
                        ' A row whose field 24 matches several parameters reaches more than one of
                        ' the three statements, so one row can update all three tables.
                        SQLNO = DBC.ExecuteSql5(SQL)
                    End If
                End If
            Next

        Catch ex As Exception
            ' The original exception is kept as the inner exception; updates already sent for
            ' earlier rows are not undone by this method.
            Throw New Exception("基FD021F4入1 " + ex.Message, ex)
        End Try

        基FD021F4入1 = True
    End Function

    '数値としてＳＱＬに埋め込む値の確認
    Private Function SQL数値_92(ByVal 値 As String) As String
        ' Checks that a value can be embedded as an SQL number and returns the original string
        ' unchanged, so the text inserted is exactly the input.
        Dim 結果 As Decimal
        ' NumberStyles.Float with the invariant culture accepts a sign, a "." decimal point, an
        ' exponent and surrounding spaces, so "1.5e3" passes as written, while "1,000", an empty
        ' string and Nothing are rejected with a FormatException.
        If 値 Is Nothing OrElse Not Decimal.TryParse(値, NumberStyles.Float, CultureInfo.InvariantCulture, 結果) Then
            Throw New FormatException("数値ではありません: " & 値)
        End If
        Return 値
    End Function

End Class
