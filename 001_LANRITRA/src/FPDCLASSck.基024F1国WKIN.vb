' Loads rows of a comma-separated file into the class's 2-D string table 様式24HF01WK, tags rows
' with a division code, and writes qualifying rows to the 様式24HF01 database table as UPDATE
' statements. The table is indexed field first and row second, so each row is one column of up to
' 301 fields, and every load appends columns to whatever earlier loads left. The expected order
' is: 基024F1国WKIN for a file, then 基024F1国WK_DIV to tag the rows just read, and finally 基024F1国入
' to write the whole table. Option Strict Off lets field 3, a string, be compared with the number
' 1 in 基024F1国入.
Option Strict Off

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 様式24HF01WKファイル読込
    ''' </summary>
    ''' <param name="gFILE">excelファイルのディレクトリ名を含むautoﾌｧｲﾙ名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基024F1国WKIN(ByVal gFILE As String) As Boolean
        基024F1国WKIN = False

        Dim tfp As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False before any parser is opened, which is the same result
            ' an empty file gives.
            If System.IO.File.Exists(gFILE) = False Then
                基024F1国WKIN = False
                Exit Function
            End If

            ' COB is the zero-based count of rows read from this file, so -1 means none yet. SC is
            ' the column of the first new row, and row n of the file lands in column SC + n.
            Dim COB As Integer = -1
            Dim SC As Integer = 0
            '2016/02/10 ADD 機能拡張№16 Start
            'Shift_JISだと"\"がｶﾝﾏ変換する際に"¥"に変換されるため
            Dim CHRCD As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            '2016/02/10 ADD 機能拡張№16 End

            tfp = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, CHRCD)

            tfp.TextFieldType = FileIO.FieldType.Delimited
            tfp.SetDelimiters(",")

            Dim currentRow As String()
            'Loop to read in all rows in the file

            If 様式24HF01WK Is Nothing Then
                ' A new table starts with 301 field slots and one row column, which the first row
                ' fills without growing the table.
                ReDim 様式24HF01WK(300, 0)
                SC = 0
            Else
                ' Appending to an earlier load adds one empty slot, and SC points at it. For
                ' example, with 5 rows already held, the table grows to 6 and the first new row
                ' goes to index 5. If this file has no rows, that slot is given back after the loop.
                ReDim Preserve 様式24HF01WK(300, 様式24HF01WK.GetLength(1))
                SC = 様式24HF01WK.GetLength(1) - 1
            End If

            Do While Not (tfp.EndOfData)
                '1行読込
                currentRow = tfp.ReadFields()

                Dim COLS As String() = Nothing

                ' COLS holds indexes 0 to 500. A line with more than 501 fields overruns it in the
                ' copy loop, and that exception comes back wrapped by the Catch below.
                COLS = New String(500) {}

                Dim euc As Integer = 0

                Do Until euc > currentRow.Length - 1
                    ' Commas, apostrophes and semicolons are stripped from every field, so no
                    ' value reaching the SQL text built in 基024F1国入 contains them.
                    COLS(euc) = currentRow(euc).Replace(",", "").Replace("'", "").Replace(";", "")
                    euc += 1
                Loop
                ' Fields past the last one read are set to "" up to index 499, so short lines read
                ' as empty values rather than Nothing. Index 500 stays Nothing, but no mapping
                ' reads it.
                Do Until euc > 499
                    COLS(euc) = ""
                    euc += 1
                Loop

                COB = COB + 1

                ' The first row (COB = 0) uses the slot reserved before the loop, and each later
                ' row adds one column. For example, a new table loaded with a 3-line file ends
                ' with columns 0 to 2, so GetLength(1) is 3.
                If COB > 0 Then
                    ReDim Preserve 様式24HF01WK(300, 様式24HF01WK.GetLength(1))
                End If
                ' Every slot of the new column is first cleared to "", so unmapped slots such as 0
                ' and 3 hold "" rather than Nothing. CSV field 0 is dropped, and fields 1 and 2
                ' keep their index. The other mapped fields move up by one: 3–14, 35, 48–59, 80
                ' and so on in blocks 45 apart, ending with 183–193 going to slots 184–194. This
                ' leaves slot 3 free for 基024F1国WK_DIV. Each value loses trailing spaces and
                ' double quotes.
                Dim i1 As Integer
                For i1 = 0 To 様式24HF01WK.GetLength(0) - 1
                    様式24HF01WK(i1, SC + COB) = ""
                Next i1

                様式24HF01WK(1, SC + COB) = COLS(1).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(2, SC + COB) = COLS(2).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(4, SC + COB) = COLS(3).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(5, SC + COB) = COLS(4).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(6, SC + COB) = COLS(5).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(7, SC + COB) = COLS(6).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(8, SC + COB) = COLS(7).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(9, SC + COB) = COLS(8).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(10, SC + COB) = COLS(9).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(11, SC + COB) = COLS(10).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(12, SC + COB) = COLS(11).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(13, SC + COB) = COLS(12).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(14, SC + COB) = COLS(13).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(15, SC + COB) = COLS(14).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(36, SC + COB) = COLS(35).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(49, SC + COB) = COLS(48).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(50, SC + COB) = COLS(49).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(51, SC + COB) = COLS(50).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(52, SC + COB) = COLS(51).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(53, SC + COB) = COLS(52).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(54, SC + COB) = COLS(53).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(55, SC + COB) = COLS(54).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(56, SC + COB) = COLS(55).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(57, SC + COB) = COLS(56).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(58, SC + COB) = COLS(57).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(59, SC + COB) = COLS(58).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(60, SC + COB) = COLS(59).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(81, SC + COB) = COLS(80).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(94, SC + COB) = COLS(93).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(95, SC + COB) = COLS(94).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(96, SC + COB) = COLS(95).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(97, SC + COB) = COLS(96).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(98, SC + COB) = COLS(97).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(99, SC + COB) = COLS(98).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(100, SC + COB) = COLS(99).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(101, SC + COB) = COLS(100).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(102, SC + COB) = COLS(101).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(103, SC + COB) = COLS(102).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(104, SC + COB) = COLS(103).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(105, SC + COB) = COLS(104).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(126, SC + COB) = COLS(125).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(139, SC + COB) = COLS(138).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(140, SC + COB) = COLS(139).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(141, SC + COB) = COLS(140).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(142, SC + COB) = COLS(141).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(143, SC + COB) = COLS(142).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(144, SC + COB) = COLS(143).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(145, SC + COB) = COLS(144).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(146, SC + COB) = COLS(145).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(147, SC + COB) = COLS(146).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(148, SC + COB) = COLS(147).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(149, SC + COB) = COLS(148).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(150, SC + COB) = COLS(149).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(171, SC + COB) = COLS(170).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(184, SC + COB) = COLS(183).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(185, SC + COB) = COLS(184).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(186, SC + COB) = COLS(185).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(187, SC + COB) = COLS(186).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(188, SC + COB) = COLS(187).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(189, SC + COB) = COLS(188).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(190, SC + COB) = COLS(189).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(191, SC + COB) = COLS(190).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(192, SC + COB) = COLS(191).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(193, SC + COB) = COLS(192).TrimEnd(" ").Replace("""", "")
                様式24HF01WK(194, SC + COB) = COLS(193).TrimEnd(" ").Replace("""", "")

            Loop
            ' When no line was read, the slot reserved before the loop is given back. For a table
            ' that was new on entry, the upper bound becomes -1, which leaves no row columns.
            If COB < 0 Then ReDim Preserve 様式24HF01WK(300, SC - 1)
            tfp.Close()
            ' The result is True only if at least one line was read. The table can still exist
            ' after a False result.
            If COB >= 0 Then
                基024F1国WKIN = True
            Else
                基024F1国WKIN = False
            End If
        Catch ex As Exception
            ' Any failure, including a line TextFieldParser cannot parse, is rethrown with the
            ' method name prefixed, and the original exception is kept as the inner exception.
            Throw New Exception("基024F1国WKIN " + ex.Message, ex)
        Finally
            ' The parser is also closed on the exception path. On success this runs after the
            ' Close inside the Try.
            If tfp IsNot Nothing Then
                tfp.Close()
            End If
        End Try

    End Function


    ''' <summary>
    '''  管理者から渡されたデータの保険者区分をWKの保険者区分にコピー
    ''' </summary>
    ''' <param name="gDIV">
    ''' "0" ・・・ 国保
    ''' "1" ・・・ 後期
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基024F1国WK_DIV(ByVal gDIV As String) As Boolean
        Dim ltemp As Boolean = False
        Dim fNo As Integer

        Try
            ' If no load has created the table, GetLength throws, and the exception is wrapped
            ' below.
            For fNo = 0 To 様式24HF01WK.GetLength(1) - 1
                ' Only empty slots are filled, and a Nothing slot also compares equal to "" in VB
                ' string comparison. Rows from the latest load therefore take gDIV, while rows
                ' tagged by an earlier call keep their code. Calling this once after each file
                ' load tags each file's rows separately.
                If 様式24HF01WK(3, fNo) = "" Then
                    様式24HF01WK(3, fNo) = gDIV
                End If
            Next

            ltemp = True
        Catch ex As Exception
            Throw New Exception("基024F1国WK_DIV " + ex.Message, ex)
        End Try

        Return ltemp
    End Function

    ''' <summary>
    ''' Walks the loaded rows in order and issues one UPDATE per qualifying row, keyed by year,
    ''' prefecture number and insurer number. It returns False only when no table exists, and True
    ''' otherwise, even if no row qualified.
    ''' </summary>
    Public Function 基024F1国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基024F1国入 = False
        Try
            If 様式24HF01WK Is Nothing Then
                基024F1国入 = False
                Exit Function
            End If

            Dim xWHERE As String = ""
            Dim fNo As Integer
            For fNo = 0 To 様式24HF01WK.GetLength(1) - 1
                ' Reader-loaded rows hold "" in slot 0, never Nothing, so the scan in practice
                ' stops at the first row whose field 1 is empty. Rows after that row are never
                ' written, even if they are filled.
                If 様式24HF01WK(0, fNo) Is Nothing OrElse 様式24HF01WK(1, fNo) = "" Then
                    Exit For
                End If
                Dim コード As String = 様式24HF01WK(0, fNo)
                ' A row is written only when ワーク参照2 returns 1 for this year, prefecture and
                ' insurer, and slot 3 equals 1. pﾈﾝﾄﾞ must parse as a date, otherwise Date.Parse
                ' throws. Slot 3 is converted to a number for the comparison, so "1" passes, "0"
                ' fails and non-numeric text throws. Because the condition uses And rather than
                ' AndAlso, the lookup runs even for rows whose slot 3 is not 1.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") &
                               "' AND TCD=" & Val(様式24HF01WK(1, fNo)) & " AND HCD=" & Val(様式24HF01WK(2, fNo)), 0) = 1 _
                      And 様式24HF01WK(3, fNo) = 1 Then '国保&後期
                    ' カンマ is empty before the first SET item, so the list starts without a comma,
                    ' and each assignment then sets it to ",".
                    Dim カンマ As String = ""
                    カンマ = ""
                    xWHERE = ""
                    'データがあるためUPDATE
                    xWHERE = xWHERE & "UPDATE 様式24HF01"
                    xWHERE = xWHERE & "   SET "
                    ' Text columns (the H010xx ones) are quoted, with apostrophes doubled. Numeric
                    ' columns go through Val, so a blank field becomes 0, "12abc" becomes 12 and
                    ' "013" becomes 13.
                    xWHERE = xWHERE & カンマ & "H01001 = '" & Replace(様式24HF01WK(4, fNo), "'", "''") & "'" : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01101 = " & Val(様式24HF01WK(5, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01201 = " & Val(様式24HF01WK(6, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01301 = " & Val(様式24HF01WK(7, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01401 = " & Val(様式24HF01WK(8, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01501 = " & Val(様式24HF01WK(9, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01601 = " & Val(様式24HF01WK(10, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01701 = " & Val(様式24HF01WK(11, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01801 = " & Val(様式24HF01WK(12, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01901 = " & Val(様式24HF01WK(13, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02001 = " & Val(様式24HF01WK(14, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02201 = " & Val(様式24HF01WK(15, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H04101 = " & Val(様式24HF01WK(36, fNo)) : カンマ = ","
                    ' The second block reads slots 45 higher than the first (49–60 and 81) into
                    ' the same column names with suffix 02. The blocks at suffix 03 and 04 repeat
                    ' the same 45-slot stride.
                    xWHERE = xWHERE & カンマ & "H01002 = '" & Replace(様式24HF01WK(49, fNo), "'", "''") & "'" : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01102 = " & Val(様式24HF01WK(50, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01202 = " & Val(様式24HF01WK(51, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01302 = " & Val(様式24HF01WK(52, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01402 = " & Val(様式24HF01WK(53, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01502 = " & Val(様式24HF01WK(54, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01602 = " & Val(様式24HF01WK(55, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01702 = " & Val(様式24HF01WK(56, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01802 = " & Val(様式24HF01WK(57, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01902 = " & Val(様式24HF01WK(58, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02002 = " & Val(様式24HF01WK(59, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02202 = " & Val(様式24HF01WK(60, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H04102 = " & Val(様式24HF01WK(81, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01003 = '" & Replace(様式24HF01WK(94, fNo), "'", "''") & "'" : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01103 = " & Val(様式24HF01WK(95, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01203 = " & Val(様式24HF01WK(96, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01303 = " & Val(様式24HF01WK(97, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01403 = " & Val(様式24HF01WK(98, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01503 = " & Val(様式24HF01WK(99, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01603 = " & Val(様式24HF01WK(100, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01703 = " & Val(様式24HF01WK(101, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01803 = " & Val(様式24HF01WK(102, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01903 = " & Val(様式24HF01WK(103, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02003 = " & Val(様式24HF01WK(104, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02203 = " & Val(様式24HF01WK(105, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H04103 = " & Val(様式24HF01WK(126, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01004 = '" & Replace(様式24HF01WK(139, fNo), "'", "''") & "'" : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01104 = " & Val(様式24HF01WK(140, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01204 = " & Val(様式24HF01WK(141, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01304 = " & Val(様式24HF01WK(142, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01404 = " & Val(様式24HF01WK(143, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01504 = " & Val(様式24HF01WK(144, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01604 = " & Val(様式24HF01WK(145, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01704 = " & Val(様式24HF01WK(146, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01804 = " & Val(様式24HF01WK(147, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H01904 = " & Val(様式24HF01WK(148, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02004 = " & Val(様式24HF01WK(149, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H02204 = " & Val(様式24HF01WK(150, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H04104 = " & Val(様式24HF01WK(171, fNo)) : カンマ = ","
                    ' The I-suffixed columns come from slots 184–194 and have no text column.
                    xWHERE = xWHERE & カンマ & "H011I = " & Val(様式24HF01WK(184, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H012I = " & Val(様式24HF01WK(185, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H013I = " & Val(様式24HF01WK(186, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H014I = " & Val(様式24HF01WK(187, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H015I = " & Val(様式24HF01WK(188, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H016I = " & Val(様式24HF01WK(189, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H017I = " & Val(様式24HF01WK(190, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H018I = " & Val(様式24HF01WK(191, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H019I = " & Val(様式24HF01WK(192, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H020I = " & Val(様式24HF01WK(193, fNo)) : カンマ = ","
                    xWHERE = xWHERE & カンマ & "H022I = " & Val(様式24HF01WK(194, fNo)) : カンマ = ","
                    xWHERE = xWHERE & " WHERE "
                    ' 年度 is compared with pﾈﾝﾄﾞ exactly as passed, while the lookup above used it
                    ' reparsed and written as yyyyMMdd.
                    xWHERE = xWHERE & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    xWHERE = xWHERE & " AND 都道府県番号 = " & Val(様式24HF01WK(1, fNo))
                    xWHERE = xWHERE & " AND 保険者番号 = " & Val(様式24HF01WK(2, fNo))

                    ' The loop continues whatever count comes back, so a row that matches no
                    ' record changes nothing and raises no error.
                    Dim 件数 As Integer = DBC.ExecuteSql5(xWHERE)
                End If
            Next fNo

            基024F1国入 = True
        Catch ex As Exception
            ' Errors from the lookup, date parsing, conversion or the SQL call are rethrown with
            ' the method name prefixed.
            Throw New Exception("基024F1国入 " + ex.Message, ex)
        End Try
    End Function

End Class
