' Moves form data between CSV files, two-dimensional string work arrays held on the class, and
' database tables. Each work array stores one record per index of its second dimension and one
' field per index of its first. 基023F3国WKIN appends records from a Shift_JIS CSV file to
' 様式23HF03WK and leaves column 3 empty in each new row. 基023F3国WK_DIV is then called to stamp that
' empty column with a division code. 基023F2続国入 walks 様式23HF02WK and issues one UPDATE on 様式23HF02N
' per qualifying row, building SQL literals through the SQL文字 and SQL数値 helpers.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 様式23F02WK-->様式23F02 更新
    ''' </summary>
    ''' <param name="pﾈﾝﾄﾞ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基023F2続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基023F2続国入 = False
        Try
            ' Returns False only when the work array has never been allocated. Once past this
            ' check the result is True even if no row qualifies for an update.
            If Me.様式23HF02WK Is Nothing Then
                基023F2続国入 = False
                Exit Function
            End If

            Dim sSQL As String
            Dim sVal As String
            Dim iRet As Integer

            sSQL = ""

            ' Rows are the second dimension. The scan stops at the first row whose column 0 is
            ' Nothing or whose column 1 is empty, so later rows are never reached: if row 2 has an
            ' empty column 1, rows 3 onward are skipped even when filled.
            For RR As Integer = 0 To Me.様式23HF02WK.GetLength(1) - 1
                If Me.様式23HF02WK(0, RR) Is Nothing Then
                    Exit For
                End If
                If Me.様式23HF02WK(1, RR) = "" Then
                    Exit For
                End If
                '県番号・保険者ごとに更新
                Select Case True
                    ' A row is updated only when the CONTL lookup through ワーク参照2 returns 1 for
                    ' this year and the column 1 and column 2 codes, and column 3 equals 2. Other
                    ' rows fall through the Select Case untouched. pﾈﾝﾄﾞ must parse as a date and
                    ' is sent here in yyyyMMdd form. And does not short-circuit, so the lookup
                    ' runs for every row, and CDbl on column 3 also runs every time and throws for
                    ' empty or non-numeric text.
                    Case Me.ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & SQL数値(Me.様式23HF02WK(1, RR)) & " AND HCD=" & SQL数値(Me.様式23HF02WK(2, RR)), 0) = 1 _
                        And CDbl(Me.様式23HF02WK(3, RR)) = 2
                        'OK 国保連
                        sVal = ""
                        ' Each SET clause is prefixed by sVal, which is empty only before the
                        ' first clause, so commas separate the clauses and none comes before H001.
                        sVal = ""
                        sSQL = ""
                        sSQL += "UPDATE 様式23HF02N"
                        sSQL += "   SET "
                        ' Numeric columns go through Val, which gives 0 for empty text and reads
                        ' only a leading number, so "12abc" gives 12. Text columns go through
                        ' SQL文字.
                        sSQL += sVal & "H001 = " & Val(Me.様式23HF02WK(4, RR))
                        sVal = ","
                        sSQL += sVal & "H01001 = " & SQL文字(Me.様式23HF02WK(5, RR))
                        sVal = ","
                        sSQL += sVal & "H01002 = " & SQL文字(Me.様式23HF02WK(6, RR))
                        sVal = ","
                        sSQL += sVal & "H01003 = " & SQL文字(Me.様式23HF02WK(7, RR))
                        sVal = ","
                        sSQL += sVal & "H01004 = " & SQL文字(Me.様式23HF02WK(8, RR))
                        sVal = ","
                        sSQL += sVal & "H01005 = " & SQL文字(Me.様式23HF02WK(9, RR))
                        sVal = ","
                        sSQL += sVal & "H01006 = " & SQL文字(Me.様式23HF02WK(10, RR))
                        sVal = ","
                        sSQL += sVal & "H01007 = " & SQL文字(Me.様式23HF02WK(11, RR))
                        sVal = ","
                        sSQL += sVal & "H01008 = " & SQL文字(Me.様式23HF02WK(12, RR))
                        sVal = ","
                        sSQL += sVal & "H01009 = " & SQL文字(Me.様式23HF02WK(13, RR))
                        sVal = ","
                        ' Columns 50 to 103 map in blocks of nine onto H055xx to H060xx: each
                        ' block starts nine columns after the previous one. Column 59 is therefore
                        ' H05601 and column 103 is H06009.
                        sSQL += sVal & "H05501 = " & Val(Me.様式23HF02WK(50, RR))
                        sVal = ","
                        sSQL += sVal & "H05502 = " & Val(Me.様式23HF02WK(51, RR))
                        sVal = ","
                        sSQL += sVal & "H05503 = " & Val(Me.様式23HF02WK(52, RR))
                        sVal = ","
                        sSQL += sVal & "H05504 = " & Val(Me.様式23HF02WK(53, RR))
                        sVal = ","
                        sSQL += sVal & "H05505 = " & Val(Me.様式23HF02WK(54, RR))
                        sVal = ","
                        sSQL += sVal & "H05506 = " & Val(Me.様式23HF02WK(55, RR))
                        sVal = ","
                        sSQL += sVal & "H05507 = " & Val(Me.様式23HF02WK(56, RR))
                        sVal = ","
                        sSQL += sVal & "H05508 = " & Val(Me.様式23HF02WK(57, RR))
                        sVal = ","
                        sSQL += sVal & "H05509 = " & Val(Me.様式23HF02WK(58, RR))
                        sVal = ","
                        sSQL += sVal & "H05601 = " & Val(Me.様式23HF02WK(59, RR))
                        sVal = ","
                        sSQL += sVal & "H05602 = " & Val(Me.様式23HF02WK(60, RR))
                        sVal = ","
                        sSQL += sVal & "H05603 = " & Val(Me.様式23HF02WK(61, RR))
                        sVal = ","
                        sSQL += sVal & "H05604 = " & Val(Me.様式23HF02WK(62, RR))
                        sVal = ","
                        sSQL += sVal & "H05605 = " & Val(Me.様式23HF02WK(63, RR))
                        sVal = ","
                        sSQL += sVal & "H05606 = " & Val(Me.様式23HF02WK(64, RR))
                        sVal = ","
                        sSQL += sVal & "H05607 = " & Val(Me.様式23HF02WK(65, RR))
                        sVal = ","
                        sSQL += sVal & "H05608 = " & Val(Me.様式23HF02WK(66, RR))
                        sVal = ","
                        sSQL += sVal & "H05609 = " & Val(Me.様式23HF02WK(67, RR))
                        sVal = ","
                        sSQL += sVal & "H05701 = " & Val(Me.様式23HF02WK(68, RR))
                        sVal = ","
                        sSQL += sVal & "H05702 = " & Val(Me.様式23HF02WK(69, RR))
                        sVal = ","
                        sSQL += sVal & "H05703 = " & Val(Me.様式23HF02WK(70, RR))
                        sVal = ","
                        sSQL += sVal & "H05704 = " & Val(Me.様式23HF02WK(71, RR))
                        sVal = ","
                        sSQL += sVal & "H05705 = " & Val(Me.様式23HF02WK(72, RR))
                        sVal = ","
                        sSQL += sVal & "H05706 = " & Val(Me.様式23HF02WK(73, RR))
                        sVal = ","
                        sSQL += sVal & "H05707 = " & Val(Me.様式23HF02WK(74, RR))
                        sVal = ","
                        sSQL += sVal & "H05708 = " & Val(Me.様式23HF02WK(75, RR))
                        sVal = ","
                        sSQL += sVal & "H05709 = " & Val(Me.様式23HF02WK(76, RR))
                        sVal = ","
                        sSQL += sVal & "H05801 = " & Val(Me.様式23HF02WK(77, RR))
                        sVal = ","
                        sSQL += sVal & "H05802 = " & Val(Me.様式23HF02WK(78, RR))
                        sVal = ","
                        sSQL += sVal & "H05803 = " & Val(Me.様式23HF02WK(79, RR))
                        sVal = ","
                        sSQL += sVal & "H05804 = " & Val(Me.様式23HF02WK(80, RR))
                        sVal = ","
                        sSQL += sVal & "H05805 = " & Val(Me.様式23HF02WK(81, RR))
                        sVal = ","
                        sSQL += sVal & "H05806 = " & Val(Me.様式23HF02WK(82, RR))
                        sVal = ","
                        sSQL += sVal & "H05807 = " & Val(Me.様式23HF02WK(83, RR))
                        sVal = ","
                        sSQL += sVal & "H05808 = " & Val(Me.様式23HF02WK(84, RR))
                        sVal = ","
                        sSQL += sVal & "H05809 = " & Val(Me.様式23HF02WK(85, RR))
                        sVal = ","
                        sSQL += sVal & "H05901 = " & Val(Me.様式23HF02WK(86, RR))
                        sVal = ","
                        sSQL += sVal & "H05902 = " & Val(Me.様式23HF02WK(87, RR))
                        sVal = ","
                        sSQL += sVal & "H05903 = " & Val(Me.様式23HF02WK(88, RR))
                        sVal = ","
                        sSQL += sVal & "H05904 = " & Val(Me.様式23HF02WK(89, RR))
                        sVal = ","
                        sSQL += sVal & "H05905 = " & Val(Me.様式23HF02WK(90, RR))
                        sVal = ","
                        sSQL += sVal & "H05906 = " & Val(Me.様式23HF02WK(91, RR))
                        sVal = ","
                        sSQL += sVal & "H05907 = " & Val(Me.様式23HF02WK(92, RR))
                        sVal = ","
                        sSQL += sVal & "H05908 = " & Val(Me.様式23HF02WK(93, RR))
                        sVal = ","
                        sSQL += sVal & "H05909 = " & Val(Me.様式23HF02WK(94, RR))
                        sVal = ","
                        sSQL += sVal & "H06001 = " & Val(Me.様式23HF02WK(95, RR))
                        sVal = ","
                        sSQL += sVal & "H06002 = " & Val(Me.様式23HF02WK(96, RR))
                        sVal = ","
                        sSQL += sVal & "H06003 = " & Val(Me.様式23HF02WK(97, RR))
                        sVal = ","
                        sSQL += sVal & "H06004 = " & Val(Me.様式23HF02WK(98, RR))
                        sVal = ","
                        sSQL += sVal & "H06005 = " & Val(Me.様式23HF02WK(99, RR))
                        sVal = ","
                        sSQL += sVal & "H06006 = " & Val(Me.様式23HF02WK(100, RR))
                        sVal = ","
                        sSQL += sVal & "H06007 = " & Val(Me.様式23HF02WK(101, RR))
                        sVal = ","
                        sSQL += sVal & "H06008 = " & Val(Me.様式23HF02WK(102, RR))
                        sVal = ","
                        sSQL += sVal & "H06009 = " & Val(Me.様式23HF02WK(103, RR))
                        sVal = ","
                        ' Columns 104 to 139 are not written here. The next block starts at column
                        ' 140 for H06501 to H06509.
                        sSQL += sVal & "H06501 = " & Val(Me.様式23HF02WK(140, RR))
                        sVal = ","
                        sSQL += sVal & "H06502 = " & Val(Me.様式23HF02WK(141, RR))
                        sVal = ","
                        sSQL += sVal & "H06503 = " & Val(Me.様式23HF02WK(142, RR))
                        sVal = ","
                        sSQL += sVal & "H06504 = " & Val(Me.様式23HF02WK(143, RR))
                        sVal = ","
                        sSQL += sVal & "H06505 = " & Val(Me.様式23HF02WK(144, RR))
                        sVal = ","
                        sSQL += sVal & "H06506 = " & Val(Me.様式23HF02WK(145, RR))
                        sVal = ","
                        sSQL += sVal & "H06507 = " & Val(Me.様式23HF02WK(146, RR))
                        sVal = ","
                        sSQL += sVal & "H06508 = " & Val(Me.様式23HF02WK(147, RR))
                        sVal = ","
                        sSQL += sVal & "H06509 = " & Val(Me.様式23HF02WK(148, RR))
                        sVal = ","
                        ' Columns 199 to 203 feed H056I to H060I, one per block of the H056 to
                        ' H060 groups above.
                        sSQL += sVal & "H056I = " & Val(Me.様式23HF02WK(199, RR))
                        sVal = ","
                        sSQL += sVal & "H057I = " & Val(Me.様式23HF02WK(200, RR))
                        sVal = ","
                        sSQL += sVal & "H058I = " & Val(Me.様式23HF02WK(201, RR))
                        sVal = ","
                        sSQL += sVal & "H059I = " & Val(Me.様式23HF02WK(202, RR))
                        sVal = ","
                        sSQL += sVal & "H060I = " & Val(Me.様式23HF02WK(203, RR))
                        sVal = ","
                        ' The WHERE clause quotes pﾈﾝﾄﾞ as given, whereas the CONTL lookup used
                        ' its yyyyMMdd form. The codes are normalised through SQL数値, so "013" is
                        ' matched as 13.
                        sSQL += " WHERE "
                        sSQL += "年度 = " & SQL文字(pﾈﾝﾄﾞ)
                        sSQL += " AND 都道府県番号 = " & SQL数値(Me.様式23HF02WK(1, RR))
                        sSQL += " AND 保険者番号 = " & SQL数値(Me.様式23HF02WK(2, RR))
                        'DB更新
                        iRet = Me.DBC.ExecuteSql5(sSQL)
                End Select
            Next

            基023F2続国入 = True
        Catch ex As Exception
            ' Any failure, including a CDbl or date-parse error, is rethrown with the method name
            ' prefixed and the original kept as InnerException.
            Throw New Exception("基023F2続国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a quoted SQL text literal: Nothing becomes '' and each single quote is doubled, so
    ''' a'b becomes 'a''b'.
    ''' </summary>
    Private Function SQL文字(ByVal pVal As String) As String
        Return "'" & If(pVal, "").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Renders text as an SQL number through CDbl and invariant formatting, so "013" becomes 13 and
    ''' the decimal separator is a period. Empty or non-numeric text makes CDbl throw.
    ''' </summary>
    Private Function SQL数値(ByVal pVal As String) As String
        Return CDbl(pVal).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 様式23HF03-->様式23HF03WK 入力
    ''' </summary>
    ''' <param name="gFILE"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基023F3国WKIN(ByVal gFILE As String) As Boolean
        基023F3国WKIN = False
        ' Declared outside Try so the Finally block can close the parser even when opening or
        ' reading fails.
        Dim TXT As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False without touching 様式23HF03WK.
            If System.IO.File.Exists(gFILE) = False Then
                基023F3国WKIN = False
                Exit Function
            End If

            Dim RR As Integer

            ' R counts the records read from this file and starts at -1, so the first record is 0.
            ' C is the row that receives this file's first record, so record R lands at row R + C.
            Dim R As Integer = -1
            Dim C As Integer = 0

            ' Each row holds 301 columns, indices 0 to 300.
            Const MAXC As Integer = 301

            ' Code page 932 is the Japanese Shift_JIS encoding. Fields are split on commas.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            TXT = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
            TXT.TextFieldType = FileIO.FieldType.Delimited
            TXT.SetDelimiters(",")

            ' The first load allocates one row slot for the first record. A later load adds one
            ' slot and sets C to point at it, so new records are appended after the existing rows.
            ' If the file has no records, the added slot is given back after the loop and the
            ' function returns False.
            If Me.様式23HF03WK Is Nothing Then
                ReDim Me.様式23HF03WK(MAXC - 1, 0)
                C = 0
            Else
                ReDim Preserve Me.様式23HF03WK(MAXC - 1, Me.様式23HF03WK.GetLength(1))
                C = Me.様式23HF03WK.GetLength(1) - 1
            End If

            Dim 仮ARY As String() = Nothing
            Dim TXTARY As String() = Nothing
            Do Until TXT.EndOfData
                仮ARY = TXT.ReadFields
                ' A fresh 501-slot array for each record pads short records with empty strings up
                ' to index 499. This keeps the fixed reads of fields 1 to 39 below in range, and
                ' fields past 499 are dropped.
                ReDim TXTARY(500)
                For RR = 0 To 499
                    If RR <= 仮ARY.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field, so a
                        ' quoted 1,234 becomes 1234.
                        TXTARY(RR) = 仮ARY(RR).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        TXTARY(RR) = ""
                    End If
                Next
                '　読込みデータのセット
                R = R + 1
                ' The first record reuses the slot reserved above, and each later record grows the
                ' second dimension by one. With 5 existing rows, C is 5: record 0 fills row 5, and
                ' record 1 grows the array to 7 rows and fills row 6.
                If R > 0 Then
                    ReDim Preserve Me.様式23HF03WK(MAXC - 1, Me.様式23HF03WK.GetLength(1))
                End If

                ' Clearing all 301 columns first makes every unmapped column, including 0 and 3,
                ' read as "" rather than Nothing. 基023F3国WK_DIV relies on column 3 being empty to
                ' tag the new rows.
                For RR = 0 To Me.様式23HF03WK.GetLength(0) - 1
                    Me.様式23HF03WK(RR, R + C) = ""
                Next
                ' Field 0 is ignored, and fields 1 and 2 go to columns 1 and 2. Every mapped value
                ' has trailing spaces and any remaining double quotes removed.
                Me.様式23HF03WK(1, R + C) = TXTARY(1).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(2, R + C) = TXTARY(2).TrimEnd.Replace(ControlChars.Quote, "")
                ' Fields 3 to 11 fill the base columns 4, 13, 76, 85, 94, 103, 166, 175 and 184.
                ' Each following group of nine fields fills the same columns shifted by one more,
                ' so field 12 goes to column 5, field 21 to column 6 and field 30 to column 7.
                Me.様式23HF03WK(4, R + C) = TXTARY(3).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(13, R + C) = TXTARY(4).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(76, R + C) = TXTARY(5).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(85, R + C) = TXTARY(6).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(94, R + C) = TXTARY(7).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(103, R + C) = TXTARY(8).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(166, R + C) = TXTARY(9).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(175, R + C) = TXTARY(10).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(184, R + C) = TXTARY(11).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(5, R + C) = TXTARY(12).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(14, R + C) = TXTARY(13).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(77, R + C) = TXTARY(14).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(86, R + C) = TXTARY(15).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(95, R + C) = TXTARY(16).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(104, R + C) = TXTARY(17).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(167, R + C) = TXTARY(18).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(176, R + C) = TXTARY(19).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(185, R + C) = TXTARY(20).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(6, R + C) = TXTARY(21).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(15, R + C) = TXTARY(22).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(78, R + C) = TXTARY(23).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(87, R + C) = TXTARY(24).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(96, R + C) = TXTARY(25).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(105, R + C) = TXTARY(26).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(168, R + C) = TXTARY(27).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(177, R + C) = TXTARY(28).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(186, R + C) = TXTARY(29).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(7, R + C) = TXTARY(30).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(16, R + C) = TXTARY(31).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(79, R + C) = TXTARY(32).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(88, R + C) = TXTARY(33).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(97, R + C) = TXTARY(34).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(106, R + C) = TXTARY(35).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(169, R + C) = TXTARY(36).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(178, R + C) = TXTARY(37).TrimEnd.Replace(ControlChars.Quote, "")
                Me.様式23HF03WK(187, R + C) = TXTARY(38).TrimEnd.Replace(ControlChars.Quote, "")

                ' Field 39 is the last field read and goes to column 193, outside the grouped
                ' pattern.
                Me.様式23HF03WK(193, R + C) = TXTARY(39).TrimEnd.Replace(ControlChars.Quote, "")
            Loop

            ' On a first load C is 0, so an empty file leaves an array with zero rows rather than
            ' Nothing, and a later load takes the append branch.
            If R < 0 Then ReDim Preserve Me.様式23HF03WK(MAXC - 1, C - 1)
            TXT.Close()

            ' True means at least one record was appended.
            If R >= 0 Then
                基023F3国WKIN = True
            End If
        Catch ex As Exception
            Throw New Exception("基023F3国WKIN " & ex.Message, ex)
        Finally
            ' Covers the error path. The Close above already ran on the normal path.
            If TXT IsNot Nothing Then TXT.Close()
        End Try
    End Function

    ''' <summary>
    ''' 様式23HF03WK 区分ｾｯﾄ
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基023F3国WK_DIV(ByVal gDIV As String) As Boolean
        基023F3国WK_DIV = False
        Try
            Dim RR As Integer
            'データ区分
            For RR = 0 To Me.様式23HF03WK.GetLength(1) - 1
                ' Only empty column 3 cells are set, so rows tagged by an earlier call keep their
                ' code, and calling this after each 基023F3国WKIN load tags just that load's rows.
                ' The array must already exist, or GetLength throws and the error is rewrapped
                ' below.
                If Me.様式23HF03WK(3, RR) = "" Then
                    Me.様式23HF03WK(3, RR) = gDIV
                End If
            Next
            基023F3国WK_DIV = True
        Catch ex As Exception
            ' Rethrows with the method name prefixed and the original exception kept as
            ' InnerException.
            Throw New Exception("基023F3国WK_DIV " & ex.Message, ex)
        End Try
    End Function
End Class
