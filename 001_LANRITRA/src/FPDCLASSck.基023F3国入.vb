' Writes edited records from the in-memory two-dimensional work table 様式23HF03WK back to the
' database table 様式23HF03 for one year. Each index of the second dimension is one record. Slots 1
' and 2 hold the prefecture and insurer numbers, slot 3 a marker, slots 4 to 12 text values and
' the later slots numeric values. A record is written only when ワーク参照2 reports a match in CONTL
' for its year, prefecture and insurer and its marker equals 1; a single literal-SQL UPDATE is
' then built and run through DBC.ExecuteSql5. The work table must be filled before this is called.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used in two forms: parsed as a date for the CONTL lookup, and as given for the 年度
    ''' filter of the UPDATE. It must therefore be text DateTime.Parse accepts under the current
    ''' culture, and it must also match the stored 年度 text.
    ''' </summary>
    Public Function 基023F3国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim strCmd As String = ""
        Dim stX As String = ""

        基023F3国入 = False

        Try
            ' If the work table was never built, the function leaves without touching the database
            ' and without raising an exception, so the result stays False. This is the only path
            ' that returns False.
            If (様式23HF03WK Is Nothing) Then
                Exit Function
            End If

            strCmd = ""

            ' GetLength(1) counts records because fields run along the first dimension. The scan
            ' stops at the first empty record rather than skipping it. For example, if record 3
            ' lacks a prefecture number, records 4 onward are never written even when they are
            ' filled.
            For cnt As Integer = 0 To 様式23HF03WK.GetLength(1) - 1
                ' Under VB string comparison Nothing equals "", so a missing slot 1 ends the scan
                ' just as an empty one does.
                If (様式23HF03WK(0, cnt) Is Nothing OrElse 様式23HF03WK(1, cnt) = "") Then
                    Exit For
                End If

                stX = 様式23HF03WK(0, cnt)

                '比較対象有り

                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23HF03WK(1, cnt)) & " AND HCD=" & Val(様式23HF03WK(2, cnt)), 0) = 1 And
            CDbl(様式23HF03WK(3, cnt)) = 1 Then

                    ' Reached only when both tests above pass. VB And does not short-circuit, so
                    ' CDbl on slot 3 runs even when the lookup fails, and it throws if that slot
                    ' is not numeric text. The lookup receives the year reformatted as yyyyMMdd,
                    ' and the prefecture and insurer numbers pass through Val.
                    Dim pDELI As String = ""

                    ' pDELI is empty before the first assignment and a comma after each one, so
                    ' the SET list never starts with a comma.
                    pDELI = ""

                    ' The command is rebuilt from scratch for every qualifying record, so no text
                    ' carries over from the previous record.
                    strCmd = ""

                    strCmd = strCmd & "UPDATE 様式23HF03"
                    strCmd = strCmd & "   SET "
                    ' Text columns H01001 to H01009 come from slots 4 to 12. Each value has its
                    ' single quotes doubled so it stays inside its SQL literal; ab'c becomes
                    ' 'ab''c'.
                    strCmd = strCmd & pDELI & "H01001" & " = " & "'" & Replace(様式23HF03WK(4, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01002" & " = " & "'" & Replace(様式23HF03WK(5, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01003" & " = " & "'" & Replace(様式23HF03WK(6, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01004" & " = " & "'" & Replace(様式23HF03WK(7, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01005" & " = " & "'" & Replace(様式23HF03WK(8, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01006" & " = " & "'" & Replace(様式23HF03WK(9, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01007" & " = " & "'" & Replace(様式23HF03WK(10, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01008" & " = " & "'" & Replace(様式23HF03WK(11, cnt), "'", "''") & "'"
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H01009" & " = " & "'" & Replace(様式23HF03WK(12, cnt), "'", "''") & "'"
                    pDELI = ","
                    ' Numeric columns are inserted unquoted through Val, which reads only the
                    ' leading number and ignores the rest. "12abc" gives 12 and "" gives 0, so
                    ' blank cells are stored as zero rather than NULL.
                    strCmd = strCmd & pDELI & "H07101" & " = " & Val(様式23HF03WK(13, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07102" & " = " & Val(様式23HF03WK(14, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07103" & " = " & Val(様式23HF03WK(15, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07104" & " = " & Val(様式23HF03WK(16, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07105" & " = " & Val(様式23HF03WK(17, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07106" & " = " & Val(様式23HF03WK(18, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07107" & " = " & Val(様式23HF03WK(19, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07108" & " = " & Val(様式23HF03WK(20, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07109" & " = " & Val(様式23HF03WK(21, cnt))
                    pDELI = ","
                    ' Slots 22 to 75 are not written. From slot 76 the mapping runs in blocks of
                    ' nine: H078xx uses 76–84, H079xx uses 85–93, H080xx uses 94–102 and H081xx
                    ' uses 103–111. For example, H08001 reads slot 94, which is 76 plus 18.
                    strCmd = strCmd & pDELI & "H07801" & " = " & Val(様式23HF03WK(76, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07802" & " = " & Val(様式23HF03WK(77, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07803" & " = " & Val(様式23HF03WK(78, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07804" & " = " & Val(様式23HF03WK(79, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07805" & " = " & Val(様式23HF03WK(80, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07806" & " = " & Val(様式23HF03WK(81, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07807" & " = " & Val(様式23HF03WK(82, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07808" & " = " & Val(様式23HF03WK(83, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07809" & " = " & Val(様式23HF03WK(84, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07901" & " = " & Val(様式23HF03WK(85, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07902" & " = " & Val(様式23HF03WK(86, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07903" & " = " & Val(様式23HF03WK(87, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07904" & " = " & Val(様式23HF03WK(88, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07905" & " = " & Val(様式23HF03WK(89, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07906" & " = " & Val(様式23HF03WK(90, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07907" & " = " & Val(様式23HF03WK(91, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07908" & " = " & Val(様式23HF03WK(92, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H07909" & " = " & Val(様式23HF03WK(93, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08001" & " = " & Val(様式23HF03WK(94, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08002" & " = " & Val(様式23HF03WK(95, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08003" & " = " & Val(様式23HF03WK(96, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08004" & " = " & Val(様式23HF03WK(97, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08005" & " = " & Val(様式23HF03WK(98, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08006" & " = " & Val(様式23HF03WK(99, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08007" & " = " & Val(様式23HF03WK(100, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08008" & " = " & Val(様式23HF03WK(101, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08009" & " = " & Val(様式23HF03WK(102, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08101" & " = " & Val(様式23HF03WK(103, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08102" & " = " & Val(様式23HF03WK(104, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08103" & " = " & Val(様式23HF03WK(105, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08104" & " = " & Val(様式23HF03WK(106, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08105" & " = " & Val(様式23HF03WK(107, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08106" & " = " & Val(様式23HF03WK(108, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08107" & " = " & Val(様式23HF03WK(109, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08108" & " = " & Val(様式23HF03WK(110, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08109" & " = " & Val(様式23HF03WK(111, cnt))
                    pDELI = ","
                    ' A second gap follows: slots 112 to 165 are not written. Slots 166 to 192
                    ' fill H088xx, H089xx and H090xx in three blocks of nine, so H09009 reads slot
                    ' 192.
                    strCmd = strCmd & pDELI & "H08801" & " = " & Val(様式23HF03WK(166, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08802" & " = " & Val(様式23HF03WK(167, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08803" & " = " & Val(様式23HF03WK(168, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08804" & " = " & Val(様式23HF03WK(169, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08805" & " = " & Val(様式23HF03WK(170, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08806" & " = " & Val(様式23HF03WK(171, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08807" & " = " & Val(様式23HF03WK(172, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08808" & " = " & Val(様式23HF03WK(173, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08809" & " = " & Val(様式23HF03WK(174, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08901" & " = " & Val(様式23HF03WK(175, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08902" & " = " & Val(様式23HF03WK(176, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08903" & " = " & Val(様式23HF03WK(177, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08904" & " = " & Val(様式23HF03WK(178, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08905" & " = " & Val(様式23HF03WK(179, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08906" & " = " & Val(様式23HF03WK(180, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08907" & " = " & Val(様式23HF03WK(181, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08908" & " = " & Val(様式23HF03WK(182, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H08909" & " = " & Val(様式23HF03WK(183, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09001" & " = " & Val(様式23HF03WK(184, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09002" & " = " & Val(様式23HF03WK(185, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09003" & " = " & Val(様式23HF03WK(186, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09004" & " = " & Val(様式23HF03WK(187, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09005" & " = " & Val(様式23HF03WK(188, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09006" & " = " & Val(様式23HF03WK(189, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09007" & " = " & Val(様式23HF03WK(190, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09008" & " = " & Val(様式23HF03WK(191, cnt))
                    pDELI = ","
                    strCmd = strCmd & pDELI & "H09009" & " = " & Val(様式23HF03WK(192, cnt))
                    pDELI = ","
                    ' 入力フラグ reads slot 193, so the first dimension must reach at least index 193.
                    ' Otherwise this read throws an out-of-range exception, which the Catch below
                    ' rewraps.
                    strCmd = strCmd & pDELI & "入力フラグ" & " = " & Val(様式23HF03WK(193, cnt))
                    pDELI = ","

                    ' The row is chosen by year, prefecture and insurer. These are the same two
                    ' numbers the CONTL check used, again converted with Val.
                    strCmd = strCmd & " WHERE "
                    ' Here the year is written exactly as passed in, with quotes doubled, not in
                    ' the yyyyMMdd form the lookup used.
                    strCmd = strCmd & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    strCmd = strCmd & " AND 都道府県番号 = " & Val(様式23HF03WK(1, cnt))
                    strCmd = strCmd & " AND 保険者番号 = " & Val(様式23HF03WK(2, cnt))

                    ' Each qualifying record is sent as its own statement as soon as it is built.
                    ' If a later record fails, statements for earlier records have already been
                    ' sent.
                    Dim ret As Integer = DBC.ExecuteSql5(strCmd)

                End If
            Next

            基023F3国入 = True

        Catch ex As Exception
            ' Every failure is rethrown here: an unparseable year, a non-numeric marker, a short
            ' array or a database error. The function name is prefixed to the message and the
            ' original is kept as InnerException, so callers see an exception rather than False
            ' after an error.
            Throw New System.Exception("基023F3国入 " & ex.Message, ex)
        End Try

    End Function

End Class
