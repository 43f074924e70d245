' Loads rows from comma-delimited text files into the shared two-dimensional string table
' 様式21HF13WK and writes selected amounts from it to the database as UPDATE statements against
' 様式21HF13 or 様式21HF13N. 基021F13国WKIN appends one table row per CSV record and copies chosen CSV
' columns into fixed table columns. 基021F13国WK_DIV then writes a division value into column 3 of
' every row that has none yet. The two update methods walk the table until the first row without a
' prefecture code. For each row that the CONTL lookup accepts, they build one UPDATE keyed on the
' year argument and the row's prefecture and insurer numbers, and column 3 decides the target: 1
' goes to 様式21HF13 and 2 to 様式21HF13N, so each file is loaded and then tagged before either update
' runs.
Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one row to 様式21HF13WK for each record of gFILE. Returns False without touching the
    ''' table when the file does not exist. Rows are stored from index readCntS onward, so rows
    ''' loaded by earlier calls stay in place and each call adds after them.
    ''' </summary>
    Public Function 基021F13国WKIN(ByVal gFILE As String) As Boolean
        Dim Rtn As Boolean = False
        Dim tp As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            If System.IO.File.Exists(gFILE) = False Then
                Return Rtn
            End If
            ' readCnt starts at -1 so that the first record gets offset 0 and lands in the slot
            ' already reserved before the loop; readCntS is the table index of that slot.
            Dim readCnt As Integer = -1
            Dim readCntS As Integer = 0
            ' The parser decodes the file with the code page given by this constant rather than
            ' the platform default.
            Dim sjis = System.Text.Encoding.GetEncoding(&H3A4)
            tp = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sjis)
            tp.TextFieldType = FileIO.FieldType.Delimited
            ' The parser handles quoted fields itself, so a comma inside quotes stays within one
            ' field until the clean-up below strips it.
            tp.SetDelimiters(",")
            Dim strCSVData() As String
            ' A missing table gets one blank slot. If the file then holds no data, that slot is
            ' given back after the loop and the method returns False.
            If 様式21HF13WK Is Nothing Then
                ReDim 様式21HF13WK(300, 0)
                readCntS = 0
            Else
                ' The row count is the second dimension because ReDim Preserve may only resize the
                ' last dimension. Example: a table already holding 3 rows (indices 0–2) grows to
                ' 4, and readCntS becomes 3, the index of the new blank row.
                ReDim Preserve 様式21HF13WK(300, 様式21HF13WK.GetLength(1))
                readCntS = 様式21HF13WK.GetLength(1) - 1
            End If
            Do While tp.EndOfData = False
                strCSVData = tp.ReadFields()
                Dim ss() As String = Nothing
                ' ss has 501 slots and only indices 0 to 499 are filled. Short records are padded
                ' with empty strings, so the fixed indices up to 185 read below never go out of
                ' range, and fields past index 499 are dropped.
                ss = New String(500) {}
                For ii As Integer = 0 To 499
                    If ii <= strCSVData.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every field before
                        ' it is stored.
                        ss(ii) = strCSVData(ii).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        ss(ii) = ""
                    End If
                Next
                ' Example: the first record gives readCnt 0 and uses the reserved slot; the second
                ' gives 1 and grows the table by one row first.
                readCnt = readCnt + 1
                If readCnt > 0 Then
                    ReDim Preserve 様式21HF13WK(300, 様式21HF13WK.GetLength(1))
                End If

                ' All 301 columns of the new row are set to empty, so columns not copied below,
                ' including 0 and 3, hold empty strings rather than Nothing. The copies that
                ' follow take CSV columns 1, 2 and 19 through 185 into table columns 1, 2, 4–19,
                ' 36–51, 68–71 and 76–79, each trimmed at the end and stripped of double quotes;
                ' for example, CSV column 56 lands in table column 5.
                For jj As Integer = 0 To 様式21HF13WK.GetLength(0) - 1
                    様式21HF13WK(jj, readCnt + readCntS) = ""
                Next
                様式21HF13WK(1, readCnt + readCntS) = ss(1).TrimEnd().Replace(Chr(&H22), "") '01,"0" --保険者県コード   
                様式21HF13WK(2, readCnt + readCntS) = ss(2).TrimEnd().Replace(Chr(&H22), "") '02,"138211"データ区分
                様式21HF13WK(4, readCnt + readCntS) = ss(19).TrimEnd().Replace(Chr(&H22), "") '19,"0",療養諸費償還金総額　　　　　
                様式21HF13WK(8, readCnt + readCntS) = ss(20).TrimEnd().Replace(Chr(&H22), "") '20,"0",国費７０％　　　　
                様式21HF13WK(12, readCnt + readCntS) = ss(21).TrimEnd().Replace(Chr(&H22), "") '21,"0",一部負担還付金_療養諸費総額　　　　　
                様式21HF13WK(16, readCnt + readCntS) = ss(22).TrimEnd().Replace(Chr(&H22), "") '22,"0",国費６０％　　　　
                様式21HF13WK(36, readCnt + readCntS) = ss(36).TrimEnd().Replace(Chr(&H22), "") '36,"0",審査支払_療養諸費給付費総額　　　　
                様式21HF13WK(40, readCnt + readCntS) = ss(37).TrimEnd().Replace(Chr(&H22), "") '37,"0",国費８０％　　　　　
                様式21HF13WK(44, readCnt + readCntS) = ss(38).TrimEnd().Replace(Chr(&H22), "") '38,"0",保険者実施_療養諸費支給額　　　　
                様式21HF13WK(48, readCnt + readCntS) = ss(39).TrimEnd().Replace(Chr(&H22), "") '39,"0",国費８０％　　　　　
                様式21HF13WK(5, readCnt + readCntS) = ss(56).TrimEnd().Replace(Chr(&H22), "") '56,"0１－１件当療養諸費償還金額
                様式21HF13WK(9, readCnt + readCntS) = ss(57).TrimEnd().Replace(Chr(&H22), "") '57,"0１－２件当療養諸費償還金額
                様式21HF13WK(13, readCnt + readCntS) = ss(58).TrimEnd().Replace(Chr(&H22), "") '58,"0１－３件当療養諸費償還金額
                様式21HF13WK(17, readCnt + readCntS) = ss(59).TrimEnd().Replace(Chr(&H22), "") '59,"0１－４件当療養諸費償還金額
                様式21HF13WK(37, readCnt + readCntS) = ss(73).TrimEnd().Replace(Chr(&H22), "") '73,"0２－１件当療養諸費給付費額
                様式21HF13WK(41, readCnt + readCntS) = ss(74).TrimEnd().Replace(Chr(&H22), "") '74,"0２－２件当療養諸費給付費額
                様式21HF13WK(45, readCnt + readCntS) = ss(75).TrimEnd().Replace(Chr(&H22), "") '75,"0２－３件当療養諸費給付費額
                様式21HF13WK(49, readCnt + readCntS) = ss(76).TrimEnd().Replace(Chr(&H22), "") '76,"0２－４件当療養諸費給付費額
                様式21HF13WK(6, readCnt + readCntS) = ss(93).TrimEnd().Replace(Chr(&H22), "") '93,"0３－１件査定金額数
                様式21HF13WK(10, readCnt + readCntS) = ss(94).TrimEnd().Replace(Chr(&H22), "") '94,"0３－２件査定金額数
                様式21HF13WK(14, readCnt + readCntS) = ss(95).TrimEnd().Replace(Chr(&H22), "") '95,"0３－３件査定金額数
                様式21HF13WK(18, readCnt + readCntS) = ss(96).TrimEnd().Replace(Chr(&H22), "") '96,"0３－４件査定金額数
                様式21HF13WK(38, readCnt + readCntS) = ss(110).TrimEnd().Replace(Chr(&H22), "") '110,"0４－１件再審査決定額数
                様式21HF13WK(42, readCnt + readCntS) = ss(111).TrimEnd().Replace(Chr(&H22), "") '111,"0４－２件再審査決定額数
                様式21HF13WK(46, readCnt + readCntS) = ss(112).TrimEnd().Replace(Chr(&H22), "") '112,"0４－３件再審査決定額数
                様式21HF13WK(50, readCnt + readCntS) = ss(113).TrimEnd().Replace(Chr(&H22), "") '113,"0４－４件再審査決定額数
                様式21HF13WK(7, readCnt + readCntS) = ss(130).TrimEnd().Replace(Chr(&H22), "") '130,"0５－１件再審査調整額数
                様式21HF13WK(11, readCnt + readCntS) = ss(131).TrimEnd().Replace(Chr(&H22), "") '131,"0５－２件再審査調整額数
                様式21HF13WK(15, readCnt + readCntS) = ss(132).TrimEnd().Replace(Chr(&H22), "") '132,"0５－３件再審査調整額数
                様式21HF13WK(19, readCnt + readCntS) = ss(133).TrimEnd().Replace(Chr(&H22), "") '133,"0５－４件再審査調整額数
                様式21HF13WK(39, readCnt + readCntS) = ss(147).TrimEnd().Replace(Chr(&H22), "") '147,"0６－１件再審査決定調整額数
                様式21HF13WK(43, readCnt + readCntS) = ss(148).TrimEnd().Replace(Chr(&H22), "") '148,"0６－２件再審査決定調整額数
                様式21HF13WK(47, readCnt + readCntS) = ss(149).TrimEnd().Replace(Chr(&H22), "") '149,"0６－３件再審査決定調整額数
                様式21HF13WK(51, readCnt + readCntS) = ss(150).TrimEnd().Replace(Chr(&H22), "") '150,"0６－４件再審査決定調整額数
                様式21HF13WK(68, readCnt + readCntS) = ss(166).TrimEnd().Replace(Chr(&H22), "") '166,"0保険者義務負担_療養諸費Ⅰ
                様式21HF13WK(69, readCnt + readCntS) = ss(167).TrimEnd().Replace(Chr(&H22), "") '167,
                様式21HF13WK(70, readCnt + readCntS) = ss(168).TrimEnd().Replace(Chr(&H22), "") '168,
                様式21HF13WK(71, readCnt + readCntS) = ss(169).TrimEnd().Replace(Chr(&H22), "") '169,
                様式21HF13WK(76, readCnt + readCntS) = ss(182).TrimEnd().Replace(Chr(&H22), "") '182,"0一部負担還付金_療養諸費Ⅰ
                様式21HF13WK(77, readCnt + readCntS) = ss(183).TrimEnd().Replace(Chr(&H22), "") '183,
                様式21HF13WK(78, readCnt + readCntS) = ss(184).TrimEnd().Replace(Chr(&H22), "") '184,
                様式21HF13WK(79, readCnt + readCntS) = ss(185).TrimEnd().Replace(Chr(&H22), "") '185,
            Loop
            ' For a table created by this call readCntS is 0, so this ReDim leaves a zero-row
            ' array that is not Nothing. The update methods then pass their Nothing check, and
            ' their loops run zero times.
            If readCnt < 0 Then ReDim Preserve 様式21HF13WK(300, readCntS - 1)
            tp.Close()
            ' Returns True only when at least one row was read. An empty file returns False and
            ' gives back the slot added above.
            If readCnt >= 0 Then
                Rtn = True
            End If
            ' Exit Try leaves through the Finally block and then returns Rtn.
            Exit Try
        Catch ex As Exception
            ' Any failure is rethrown with the method name in front of the message and the
            ' original exception kept as the inner exception. Rows stored before the failure stay
            ' in the table.
            Throw New Exception("基021F13国WKIN " + ex.Message, ex)
        Finally
            ' Closes the parser on every exit path, including when ReadFields throws on a line it
            ' cannot parse; tp is still Nothing if the method left at the file check.
            If tp IsNot Nothing Then tp.Close()
        End Try
        Return Rtn
    End Function
    ''' <summary>
    ''' Writes gDIV into column 3 of every row whose column 3 is still empty and leaves rows already
    ''' stamped unchanged. Called right after 基021F13国WKIN, it tags only the rows that call just
    ''' appended, because the loader leaves column 3 empty. VB string comparison treats Nothing as
    ''' equal to an empty string, so Nothing cells are filled too.
    ''' </summary>
    Public Function 基021F13国WK_DIV(ByVal gDIV As String) As Boolean
        Dim Rtn As Boolean = False
        Try
            ' A table that is still Nothing makes GetLength throw, which the Catch rethrows. A
            ' zero-row table returns True with no change.
            For ix As Integer = 0 To 様式21HF13WK.GetLength(1) - 1
                If 様式21HF13WK(3, ix) = "" Then
                    様式21HF13WK(3, ix) = gDIV '03,"0１，　連合会"
                End If
            Next
            Rtn = True
            Exit Try
        Catch ex As Exception
            Throw New Exception("基021F13国WK_DIV " + ex.Message, ex)
        End Try
        Return Rtn
    End Function

    ''' <summary>
    ''' For each table row tagged with division 1, updates the 様式21HF13 row for year pﾈﾝﾄﾞ and the
    ''' row's prefecture and insurer numbers, using the amounts in table columns 4–19, 36–51, 68–71
    ''' and 76–79. Returns False only when the table has never been created, and otherwise True even
    ''' if no row matched.
    ''' </summary>
    Public Function 基021F13国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim Rtn As Boolean = False
        Try
            If 様式21HF13WK Is Nothing Then
                Return Rtn
            End If

            Dim wstrSQL As String = ""
            For ix As Integer = 0 To 様式21HF13WK.GetLength(1) - 1
                ' Scanning stops at the first row whose column 0 is Nothing or whose column 1 is
                ' empty. Rows written by the loader have column 0 set to an empty string, so for
                ' them only a blank prefecture code ends the loop, and no row after that point is
                ' updated.
                If 様式21HF13WK(0, ix) Is Nothing Then
                    Exit For
                End If
                If 様式21HF13WK(1, ix) = "" Then
                    Exit For
                End If
                Dim nendo As String = 様式21HF13WK(0, ix)
                ' The row is written only if ワーク参照2 returns 1 for the CONTL lookup and column 3
                ' equals 1. The lookup uses the year reformatted by Date.Parse as eight digits
                ' (year, month, day) plus the row's prefecture and insurer numbers. With Option
                ' Strict Off the text in column 3 is converted to a number, so an empty or
                ' non-numeric value throws a cast error. And does not short-circuit, so the lookup
                ' runs for every row, and a pﾈﾝﾄﾞ that Date.Parse cannot read also throws.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF13WK(1, ix)) & " AND HCD=" & Val(様式21HF13WK(2, ix)), 0) = 1 And 様式21HF13WK(3, ix) = 1 Then
                    Dim SEPA As String = ""
                    SEPA = ""
                    wstrSQL = ""
                    ' SEPA is empty for the first assignment and a comma afterwards, which gives
                    ' SET H09301 = a,H09302 = b,… with no leading comma.
                    wstrSQL = wstrSQL & "UPDATE 様式21HF13"
                    wstrSQL = wstrSQL & "   SET "   '２―実施状況（１部）
                    ' Val turns each stored text into a number. An empty cell writes 0, "150"
                    ' writes 150, and reading stops at the first character that cannot be part of
                    ' a number.
                    wstrSQL = wstrSQL & SEPA & "H09301 = " & Val(様式21HF13WK(4, ix))                    '療養諸費償還金総額　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09302 = " & Val(様式21HF13WK(5, ix))                    '１－１件当療養諸費償還金額
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09303 = " & Val(様式21HF13WK(6, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09304 = " & Val(様式21HF13WK(7, ix))
                    SEPA = ","
                    ' Table columns go in blocks of four, so H09xx1–H09xx4 draw from CSV columns
                    ' n, n+37, n+74 and n+111. Example: H09402 takes table column 9, which the
                    ' loader filled from CSV column 57.
                    wstrSQL = wstrSQL & SEPA & "H09401 = " & Val(様式21HF13WK(8, ix))                    '国費７０％　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09402 = " & Val(様式21HF13WK(9, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09403 = " & Val(様式21HF13WK(10, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09404 = " & Val(様式21HF13WK(11, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09501 = " & Val(様式21HF13WK(12, ix))                    '一部負担還付金_療養諸費総額　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09502 = " & Val(様式21HF13WK(13, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09503 = " & Val(様式21HF13WK(14, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09504 = " & Val(様式21HF13WK(15, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09601 = " & Val(様式21HF13WK(16, ix))                    '国費６０％　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09602 = " & Val(様式21HF13WK(17, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09603 = " & Val(様式21HF13WK(18, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09604 = " & Val(様式21HF13WK(19, ix))
                    SEPA = ","
                    ' The same four-column pattern covers table columns 36–51 for H113xx through
                    ' H116xx. For example, H11403 takes table column 42, which was filled from CSV
                    ' column 111.
                    wstrSQL = wstrSQL & SEPA & "H11301 = " & Val(様式21HF13WK(36, ix))                    '審査支払_療養諸費給付費総額　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11302 = " & Val(様式21HF13WK(37, ix))                    '２－１件当療養諸費給付費額
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11303 = " & Val(様式21HF13WK(38, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11304 = " & Val(様式21HF13WK(39, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11401 = " & Val(様式21HF13WK(40, ix))                    '国費８０％　　　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11402 = " & Val(様式21HF13WK(41, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11403 = " & Val(様式21HF13WK(42, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11404 = " & Val(様式21HF13WK(43, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11501 = " & Val(様式21HF13WK(44, ix))                    '保険者実施_療養諸費支給額　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11502 = " & Val(様式21HF13WK(45, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11503 = " & Val(様式21HF13WK(46, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11504 = " & Val(様式21HF13WK(47, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11601 = " & Val(様式21HF13WK(48, ix))                    '国費８０％　　　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11602 = " & Val(様式21HF13WK(49, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11603 = " & Val(様式21HF13WK(50, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11604 = " & Val(様式21HF13WK(51, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H093I = " & Val(様式21HF13WK(68, ix))                     '0保険者義務負担_療養諸費Ⅰ
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H094I = " & Val(様式21HF13WK(69, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H095I = " & Val(様式21HF13WK(70, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H096I = " & Val(様式21HF13WK(71, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H113I = " & Val(様式21HF13WK(76, ix))                     '0一部負担還付金_療養諸費Ⅰ
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H114I = " & Val(様式21HF13WK(77, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H115I = " & Val(様式21HF13WK(78, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H116I = " & Val(様式21HF13WK(79, ix))
                    SEPA = ","
                    ' The WHERE clause uses pﾈﾝﾄﾞ as given, with single quotes doubled so it stays
                    ' one string literal, while the CONTL check above used the reformatted date.
                    ' Both codes pass through Val, so a code such as "0138" matches as 138.
                    wstrSQL = wstrSQL & " WHERE "
                    wstrSQL = wstrSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    wstrSQL = wstrSQL & " AND 都道府県番号 = " & Val(様式21HF13WK(1, ix))
                    wstrSQL = wstrSQL & " AND 保険者番号 = " & Val(様式21HF13WK(2, ix))
                    ' Each matching row is updated by its own statement, sent through
                    ' DBC.ExecuteSql5.
                    If CInt(DBC.ExecuteSql5(wstrSQL)) = -1 Then
                    End If
                End If
            Next

            Rtn = True
            Exit Try
        Catch ex As Exception
            ' Parsing, cast and database errors are rethrown with the method name in front.
            ' Updates already sent for earlier rows are not undone here.
            Throw New Exception("基021F13国入 " + ex.Message, ex)
        End Try
        Return Rtn
    End Function
    ''' <summary>
    ''' Runs the same pass as 基021F13国入 but acts on rows whose column 3 equals 2 and writes to
    ''' 様式21HF13N. Rows tagged 1 are skipped here, so running both methods sends each tagged row to
    ''' at most one table.
    ''' </summary>
    Public Function 基021F13続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim Rtn As Boolean = False
        Try
            If 様式21HF13WK Is Nothing Then
                Return Rtn
            End If

            Dim wstrSQL As String = ""
            For ix As Integer = 0 To 様式21HF13WK.GetLength(1) - 1
                ' Uses the same stop rules as the sibling method: the first Nothing in column 0 or
                ' empty column 1 ends the scan.
                If 様式21HF13WK(0, ix) Is Nothing Then
                    Exit For
                End If
                If 様式21HF13WK(1, ix) = "" Then
                    Exit For
                End If
                Dim nendo As String = 様式21HF13WK(0, ix)
                ' Only the compared division differs from the sibling method: column 3 must equal
                ' 2 after numeric conversion, and the CONTL lookup must return 1.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF13WK(1, ix)) & " AND HCD=" & Val(様式21HF13WK(2, ix)), 0) = 1 And 様式21HF13WK(3, ix) = 2 Then
                    Dim SEPA As String = ""
                    SEPA = ""
                    wstrSQL = ""
                    ' The target table is 様式21HF13N. The SET list below repeats the sibling's
                    ' column mapping line for line.
                    wstrSQL = wstrSQL & "UPDATE 様式21HF13N"
                    wstrSQL = wstrSQL & "   SET "   '２―実施状況（１部）
                    wstrSQL = wstrSQL & SEPA & "H09301 = " & Val(様式21HF13WK(4, ix))                    '療養諸費償還金総額　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09302 = " & Val(様式21HF13WK(5, ix))                    '１－１件当療養諸費償還金額
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09303 = " & Val(様式21HF13WK(6, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09304 = " & Val(様式21HF13WK(7, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09401 = " & Val(様式21HF13WK(8, ix))                    '国費７０％　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09402 = " & Val(様式21HF13WK(9, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09403 = " & Val(様式21HF13WK(10, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09404 = " & Val(様式21HF13WK(11, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09501 = " & Val(様式21HF13WK(12, ix))                    '一部負担還付金_療養諸費総額　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09502 = " & Val(様式21HF13WK(13, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09503 = " & Val(様式21HF13WK(14, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09504 = " & Val(様式21HF13WK(15, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09601 = " & Val(様式21HF13WK(16, ix))                    '国費６０％　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09602 = " & Val(様式21HF13WK(17, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09603 = " & Val(様式21HF13WK(18, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H09604 = " & Val(様式21HF13WK(19, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11301 = " & Val(様式21HF13WK(36, ix))                    '審査支払_療養諸費給付費総額　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11302 = " & Val(様式21HF13WK(37, ix))                    '２－１件当療養諸費給付費額
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11303 = " & Val(様式21HF13WK(38, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11304 = " & Val(様式21HF13WK(39, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11401 = " & Val(様式21HF13WK(40, ix))                    '国費８０％　　　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11402 = " & Val(様式21HF13WK(41, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11403 = " & Val(様式21HF13WK(42, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11404 = " & Val(様式21HF13WK(43, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11501 = " & Val(様式21HF13WK(44, ix))                    '保険者実施_療養諸費支給額　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11502 = " & Val(様式21HF13WK(45, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11503 = " & Val(様式21HF13WK(46, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11504 = " & Val(様式21HF13WK(47, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11601 = " & Val(様式21HF13WK(48, ix))                    '国費８０％　　　　　　
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11602 = " & Val(様式21HF13WK(49, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11603 = " & Val(様式21HF13WK(50, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H11604 = " & Val(様式21HF13WK(51, ix))
                    SEPA = ","

                    wstrSQL = wstrSQL & SEPA & "H093I = " & Val(様式21HF13WK(68, ix))                     '0保険者義務負担_療養諸費Ⅰ
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H094I = " & Val(様式21HF13WK(69, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H095I = " & Val(様式21HF13WK(70, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H096I = " & Val(様式21HF13WK(71, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H113I = " & Val(様式21HF13WK(76, ix))                     '0一部負担還付金_療養諸費Ⅰ
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H114I = " & Val(様式21HF13WK(77, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H115I = " & Val(様式21HF13WK(78, ix))
                    SEPA = ","
                    wstrSQL = wstrSQL & SEPA & "H116I = " & Val(様式21HF13WK(79, ix))
                    SEPA = ","
                    ' As in the sibling, the WHERE clause matches on the raw year text and on the
                    ' Val of the prefecture and insurer codes.
                    wstrSQL = wstrSQL & " WHERE "
                    wstrSQL = wstrSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    wstrSQL = wstrSQL & " AND 都道府県番号 = " & Val(様式21HF13WK(1, ix))
                    wstrSQL = wstrSQL & " AND 保険者番号 = " & Val(様式21HF13WK(2, ix))
                    If CInt(DBC.ExecuteSql5(wstrSQL)) = -1 Then
                    End If
                End If
            Next

            ' Returns True once the scan ends, whether or not any row was updated.
            Rtn = True
            Exit Try
        Catch ex As Exception
            Throw New Exception("基021F13続国入 " + ex.Message, ex)
        End Try
        Return Rtn
    End Function
End Class
