' Writes the records of the two-dimensional work array 入力WK into three tables by building and
' running UPDATE statements. 基FD022F4入1 walks the records in order. It keeps a record only when
' field 25 is "2F4", field 24 matches one of six group numbers, and the control lookup through
' ワーク参照2 returns 1. The group number that matched decides the target table and columns. Column
' names are a fixed prefix plus gINDX as two digits, every numeric value passes through 数値項目_130
' before it enters the SQL text, and each statement goes to DBC.ExecuteSql5 keyed on the year text
' and fields 22 and 23.
Option Strict Off
Option Explicit On

Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True only when the loop finishes, and returns False without touching the database
    ''' when 入力WK is Nothing. gNO1 to gNO6 choose the column groups. If two of them hold the same
    ''' value, a matching record gets the columns of both groups, and for gNO2 to gNO4, or for gNO5
    ''' and gNO6, those columns share one SET list.
    ''' </summary>
    Public Function 基FD022F4入1(ByVal gINDX As Integer, _
                                ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, _
                                    ByVal gNO4 As Integer, ByVal gNO5 As Integer, ByVal gNO6 As Integer) As Boolean

        基FD022F4入1 = False

        Try

            If 入力WK Is Nothing = True Then
                基FD022F4入1 = False
                Exit Function
            End If

            Dim WHERESTR As String = ""
            Dim intRtn As Integer

            ' Records lie along the second dimension and fields along the first, so WI picks a
            ' record and the first index picks a field.
            For WI As Integer = 0 To 入力WK.GetLength(1) - 1
                ' A Nothing or empty field 0 marks the end of the data: the loop stops there, and
                ' later records are never visited.
                If 入力WK(0, WI) Is Nothing Then
                    Exit For
                End If

                If 入力WK(0, WI) = "" Then
                    Exit For
                End If

                ' VB's And and Or do not short-circuit, so the test below evaluates every operand.
                ' The ワーク参照2 lookup runs, and fields 21 to 23 are validated, for each record, even
                ' one whose field 25 is not "2F4".
                Dim ymd As String = 入力WK(21, WI)
                ' Field 21 is cut into four, two and two characters joined by slashes, giving the
                ' quoted year value in every WHERE clause. This runs before the filter, so any
                ' record before the end marker whose field 21 is Nothing or shorter than eight
                ' characters throws and ends the whole call.
                Dim NENDO As String = ymd.Substring(0, 4) & "/" & ymd.Substring(4, 2) & "/" & ymd.Substring(6, 2)

                ' With Option Strict Off, field 24 is compared to the Integer arguments as a
                ' number, so a non-numeric value throws. Fields 21 to 23 must also pass 数値項目_130
                ' before the control lookup is built.
                If (入力WK(25, WI) = "2F4" And _
                    ((入力WK(24, WI) = gNO1) Or (入力WK(24, WI) = gNO2) Or (入力WK(24, WI) = gNO3) Or (入力WK(24, WI) = gNO4) Or (入力WK(24, WI) = gNO5) Or (入力WK(24, WI) = gNO6)) And _
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目_130(入力WK(21, WI)) & " AND TCD = " & 数値項目_130(入力WK(22, WI)) & " AND HCD = " & 数値項目_130(入力WK(23, WI)), 0) = 1) Then

                    ' The separator starts empty and becomes a comma after the first assignment,
                    ' so each SET list has commas only between items.
                    Dim 区切り文字 As String = ""
                    区切り文字 = ""
                    WHERESTR = ""
                    WHERESTR &= "UPDATE 様式22HF4"
                    WHERESTR &= "   SET "

                    ' All ten gNO1 checks test the same condition, so a gNO1 record sets H010
                    ' through H100 for this slot from fields 1 through 11 in order. A gINDX of 100
                    ' or more is not padded and gives three digits.
                    If 入力WK(24, WI) = gNO1 Then
                        ' Slot 3 gives "H01003" and slot 12 gives "H01012". Only this text
                        ' column is quoted, with single quotes doubled.
                        WHERESTR &= 区切り文字 & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(入力WK(1, WI), "'", "''") & "'"
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        ' Numeric fields go in unquoted, as the validated string itself, because
                        ' 数値項目_130 either returns its input or throws.
                        WHERESTR &= 区切り文字 & "H091" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(2, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H092" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H093" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(4, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H094" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(5, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H095" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H096" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(7, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H097" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(8, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H098" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H099" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(10, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO1 Then
                        WHERESTR &= 区切り文字 & "H100" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(11, WI))
                        区切り文字 = ","
                    End If

                    ' All three statements use the same key: the slashed year as text plus fields
                    ' 22 and 23 as numbers.
                    WHERESTR &= " WHERE "
                    WHERESTR &= "年度 = '" & NENDO & "'"
                    WHERESTR &= " AND 都道府県番号 = " & 数値項目_130(入力WK(22, WI))
                    WHERESTR &= " AND 保険者番号 = " & 数値項目_130(入力WK(23, WI))

                    ' The statement is always built but runs only for gNO1. Otherwise its SET list
                    ' is empty and the text is simply discarded.
                    If 入力WK(24, WI) = gNO1 Then
                        intRtn = DBC.ExecuteSql5(WHERESTR)
                    End If

                    区切り文字 = ""
                    ' The separator was reset just above, so the second statement starts its SET
                    ' list without a leading comma.
                    WHERESTR = ""
                    WHERESTR &= "UPDATE 様式22HF42"
                    WHERESTR &= "   SET "

                    ' gNO2 and gNO4 take only fields 3, 6 and 9, into columns whose numbers step
                    ' by three, while gNO3 takes fields 2 to 11 into H131 to H140.
                    If 入力WK(24, WI) = gNO2 Then
                        WHERESTR &= 区切り文字 & "H112" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO2 Then
                        WHERESTR &= 区切り文字 & "H115" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO2 Then
                        WHERESTR &= 区切り文字 & "H118" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H131" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(2, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H132" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H133" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(4, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H134" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(5, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H135" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H136" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(7, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H137" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(8, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H138" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H139" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(10, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO3 Then
                        WHERESTR &= 区切り文字 & "H140" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(11, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO4 Then
                        WHERESTR &= 区切り文字 & "H152" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO4 Then
                        WHERESTR &= 区切り文字 & "H155" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO4 Then
                        WHERESTR &= 区切り文字 & "H158" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    WHERESTR &= " WHERE "
                    WHERESTR &= "年度 = '" & NENDO & "'"
                    WHERESTR &= " AND 都道府県番号 = " & 数値項目_130(入力WK(22, WI))
                    WHERESTR &= " AND 保険者番号 = " & 数値項目_130(入力WK(23, WI))

                    ' One statement serves gNO2, gNO3 and gNO4. The guard skips it when none of
                    ' them matched, since SET would then be followed directly by WHERE.
                    If 入力WK(24, WI) = gNO2 Or 入力WK(24, WI) = gNO3 Or 入力WK(24, WI) = gNO4 Then
                        intRtn = DBC.ExecuteSql5(WHERESTR)
                    End If

                    区切り文字 = ""
                    WHERESTR = ""
                    WHERESTR &= "UPDATE 様式22HF43"
                    WHERESTR &= "   SET "

                    ' gNO5 and gNO6 repeat the three-field pattern of gNO2 and gNO4 (fields 3, 6
                    ' and 9) against the third table.
                    If 入力WK(24, WI) = gNO5 Then
                        WHERESTR &= 区切り文字 & "H172" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO5 Then
                        WHERESTR &= 区切り文字 & "H175" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO5 Then
                        WHERESTR &= 区切り文字 & "H178" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO6 Then
                        WHERESTR &= 区切り文字 & "H192" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(3, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO6 Then
                        WHERESTR &= 区切り文字 & "H195" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(6, WI))
                        区切り文字 = ","
                    End If

                    If 入力WK(24, WI) = gNO6 Then
                        WHERESTR &= 区切り文字 & "H198" & Val(gINDX).ToString("00") & " = " & 数値項目_130(入力WK(9, WI))
                        区切り文字 = ","
                    End If

                    WHERESTR &= " WHERE "
                    WHERESTR &= "年度 = '" & NENDO & "'"
                    WHERESTR &= " AND 都道府県番号 = " & 数値項目_130(入力WK(22, WI))
                    WHERESTR &= " AND 保険者番号 = " & 数値項目_130(入力WK(23, WI))

                    ' As with the other two statements, execution is limited to the groups that
                    ' actually added columns to this SET list.
                    If 入力WK(24, WI) = gNO5 Or 入力WK(24, WI) = gNO6 Then
                        intRtn = DBC.ExecuteSql5(WHERESTR)
                    End If

                End If
            Next

        Catch ex As Exception
            ' The wrapper puts the method name before the message and keeps the original as
            ' InnerException. The caller receives the exception rather than a False result.
            Throw New Exception("基FD022F4入1 " & ex.Message, ex)
        End Try

        基FD022F4入1 = True
    End Function

    ''' <summary>
    ''' Checks that a value is a plain decimal number and returns it unchanged for direct use in SQL
    ''' text. The invariant culture allows surrounding whitespace, a leading sign and a period as
    ''' the decimal point, but no thousands separator or exponent. For example, " -12.5 " passes,
    ''' while "1,000", "1e3", an empty string and Nothing throw FormatException.
    ''' </summary>
    Private Function 数値項目_130(ByVal 値 As String) As String
        Dim 結果 As Decimal
        ' OrElse stops at Nothing before TryParse is reached. For Nothing, the message then ends
        ' right after the colon.
        If 値 Is Nothing OrElse Not Decimal.TryParse(値, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, 結果) Then
            Throw New FormatException("数値ではありません: " & 値)
        End If
        ' The parsed 結果 is discarded and the original text is returned, so leading zeros or spaces
        ' reach the SQL exactly as given.
        Return 値
    End Function

End Class
