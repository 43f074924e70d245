' Writes the rows held in the two-dimensional array 様式23HF042W back to the table 様式23HF042 for the
' year given in pﾈﾝﾄﾞ. The method walks the array's second dimension one record at a time. For
' each record it asks ワーク参照2 whether a CONTL row exists for that year and the record's TCD/HCD. If
' that returns 1 and field 3 equals 1, it builds and runs one UPDATE through DBC.ExecuteSql5.
' ToNumericLiteral guards every key value placed unquoted into SQL text, and any failure ends the
' whole pass with a wrapped exception.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the work array is Nothing. It returns True once the loop ends, even
    ''' if no record qualified. Any exception, including a Date.Parse failure on pﾈﾝﾄﾞ, comes back
    ''' wrapped instead of returning False.
    ''' </summary>
    Public Function 基023F42国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim destr As String
        Dim SUB1 As String
        Dim I As Integer
        Dim ret As Integer

        Try
            基023F42国入 = False

            If 様式23HF042W Is Nothing Then
                基023F42国入 = False
                Exit Function
            End If

            destr = ""
            For I = 0 To 様式23HF042W.GetLength(1) - 1
                ' The records are read as a list packed at the front of the array. The first
                ' record with no field 0, or an empty field 1, ends the scan, and any records
                ' after it are never written.
                If 様式23HF042W(0, I) Is Nothing Then
                    Exit For
                ElseIf 様式23HF042W(1, I) = "" Then
                    Exit For
                End If
                SUB1 = 様式23HF042W(0, I)
                ' The existence check formats the year as yyyyMMdd, while the WHERE clause below
                ' uses pﾈﾝﾄﾞ exactly as given. Both conditions are joined with And, which does not
                ' short-circuit, so ワーク参照2 runs for every scanned record. A non-integer TCD or HCD
                ' makes ToNumericLiteral throw, which aborts the remaining records.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" _
                             & " AND TCD=" & ToNumericLiteral(様式23HF042W(1, I)) & " AND HCD=" & ToNumericLiteral(様式23HF042W(2, I)), 0) = 1 And 様式23HF042W(3, I) = 1 Then

                    ' SUB1 is cleared so the first SET assignment gets no leading comma. Each
                    ' later assignment is prefixed with the comma set after the previous one.
                    SUB1 = ""
                    SUB1 = ""
                    destr = ""
                    destr = destr & "UPDATE 様式23HF042"
                    destr = destr & "   SET "
                    ' Val reads the leading number of the text and yields 0 when there is none.
                    ' For example, "12abc" writes 12 and an empty cell writes 0, so bad input is
                    ' stored as numbers rather than raising an error.
                    destr = destr & SUB1 & "H13101 = " & Val(様式23HF042W(4, I))
                    SUB1 = ","
                    ' Fields 4 to 73 map to ten groups of seven columns, H131 through H140, each
                    ' with suffixes 01 to 07. The field index is 4 + 7×group + (item − 1).
                    ' Example: H13605 is group 5, item 5, giving 4 + 35 + 4 = 43.
                    destr = destr & SUB1 & "H13102 = " & Val(様式23HF042W(5, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13103 = " & Val(様式23HF042W(6, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13104 = " & Val(様式23HF042W(7, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13105 = " & Val(様式23HF042W(8, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13106 = " & Val(様式23HF042W(9, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13107 = " & Val(様式23HF042W(10, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13201 = " & Val(様式23HF042W(11, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13202 = " & Val(様式23HF042W(12, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13203 = " & Val(様式23HF042W(13, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13204 = " & Val(様式23HF042W(14, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13205 = " & Val(様式23HF042W(15, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13206 = " & Val(様式23HF042W(16, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13207 = " & Val(様式23HF042W(17, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13301 = " & Val(様式23HF042W(18, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13302 = " & Val(様式23HF042W(19, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13303 = " & Val(様式23HF042W(20, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13304 = " & Val(様式23HF042W(21, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13305 = " & Val(様式23HF042W(22, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13306 = " & Val(様式23HF042W(23, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13307 = " & Val(様式23HF042W(24, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13401 = " & Val(様式23HF042W(25, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13402 = " & Val(様式23HF042W(26, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13403 = " & Val(様式23HF042W(27, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13404 = " & Val(様式23HF042W(28, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13405 = " & Val(様式23HF042W(29, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13406 = " & Val(様式23HF042W(30, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13407 = " & Val(様式23HF042W(31, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13501 = " & Val(様式23HF042W(32, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13502 = " & Val(様式23HF042W(33, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13503 = " & Val(様式23HF042W(34, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13504 = " & Val(様式23HF042W(35, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13505 = " & Val(様式23HF042W(36, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13506 = " & Val(様式23HF042W(37, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13507 = " & Val(様式23HF042W(38, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H13601 = " & Val(様式23HF042W(39, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13602 = " & Val(様式23HF042W(40, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13603 = " & Val(様式23HF042W(41, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13604 = " & Val(様式23HF042W(42, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13605 = " & Val(様式23HF042W(43, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13606 = " & Val(様式23HF042W(44, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13607 = " & Val(様式23HF042W(45, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H13701 = " & Val(様式23HF042W(46, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13702 = " & Val(様式23HF042W(47, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13703 = " & Val(様式23HF042W(48, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13704 = " & Val(様式23HF042W(49, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13705 = " & Val(様式23HF042W(50, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13706 = " & Val(様式23HF042W(51, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13707 = " & Val(様式23HF042W(52, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H13801 = " & Val(様式23HF042W(53, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13802 = " & Val(様式23HF042W(54, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13803 = " & Val(様式23HF042W(55, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13804 = " & Val(様式23HF042W(56, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13805 = " & Val(様式23HF042W(57, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13806 = " & Val(様式23HF042W(58, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13807 = " & Val(様式23HF042W(59, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H13901 = " & Val(様式23HF042W(60, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13902 = " & Val(様式23HF042W(61, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13903 = " & Val(様式23HF042W(62, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13904 = " & Val(様式23HF042W(63, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13905 = " & Val(様式23HF042W(64, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13906 = " & Val(様式23HF042W(65, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H13907 = " & Val(様式23HF042W(66, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H14001 = " & Val(様式23HF042W(67, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14002 = " & Val(様式23HF042W(68, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14003 = " & Val(様式23HF042W(69, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14004 = " & Val(様式23HF042W(70, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14005 = " & Val(様式23HF042W(71, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14006 = " & Val(様式23HF042W(72, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H14007 = " & Val(様式23HF042W(73, I))
                    SUB1 = ","

                    destr = destr & SUB1 & "H131I = " & Val(様式23HF042W(144, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H132I = " & Val(様式23HF042W(145, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H133I = " & Val(様式23HF042W(146, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H134I = " & Val(様式23HF042W(147, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H135I = " & Val(様式23HF042W(148, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H136I = " & Val(様式23HF042W(149, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H137I = " & Val(様式23HF042W(150, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H138I = " & Val(様式23HF042W(151, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H139I = " & Val(様式23HF042W(152, I))
                    SUB1 = ","
                    destr = destr & SUB1 & "H140I = " & Val(様式23HF042W(153, I))
                    SUB1 = ","

                    ' Key columns are matched on the same values used in the CONTL check. The year
                    ' is inserted as a quoted string with each single quote doubled. The two
                    ' numbers are inserted unquoted, after ToNumericLiteral has confirmed they are
                    ' integers.
                    destr = destr & " WHERE "
                    destr = destr & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    destr = destr & " AND 都道府県番号 = " & ToNumericLiteral(様式23HF042W(1, I))
                    destr = destr & " AND 保険者番号 = " & ToNumericLiteral(様式23HF042W(2, I))
                    ' Each qualifying record issues its own statement right away. Rows updated
                    ' before a later failure were already sent when the exception is raised.
                    ret = DBC.ExecuteSql5(destr)
                End If
            Next

            基023F42国入 = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so callers can still reach the underlying cause.
            Throw New Exception("基023F42国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Accepts text that parses as a whole number under the invariant culture, allowing surrounding
    ''' spaces and a leading sign. It returns the trimmed original text, not the parsed value.
    ''' Example: " 13 " gives "13" and "+5" gives "+5", while "1.5", "abc" or Nothing throw
    ''' FormatException.
    ''' </summary>
    Private Shared Function ToNumericLiteral(ByVal value As String) As String
        Dim n As Long
        If value Is Nothing OrElse Not Long.TryParse(value.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("Invalid numeric value: " & value)
        End If
        ' The trimmed text is returned rather than n, so a valid literal such as "007" reaches the
        ' SQL unchanged.
        Return value.Trim()
    End Function

End Class
