' Loads records from a comma-separated file into the class-level two-dimensional array 様式23HF042W,
' tags the new records with a division code, and writes another class-level array, 様式23HF03WK,
' back to table 様式23HF03N as one UPDATE per eligible record. In both arrays the second index
' selects a record and the first index selects a field. 基023F42国WKIN can be called several times
' and appends each file's lines after the records already held. Each of those appended records
' gets an empty field 3. 基023F42国WK_DIV fills only empty field-3 cells, so calling it after each
' load tags just the records that load added. Every method rethrows failures as a new exception
' whose message starts with the method name.
Imports System.IO

Partial Public Class FPDCLASSck
#Region "国保データ再登録"
    ''' <summary>
    ''' Returns False only when 様式23HF03WK is Nothing. Otherwise it walks the records in order,
    ''' builds an UPDATE for each one that passes the CONTL check and has field 3 equal to 2, runs
    ''' it through DBC.ExecuteSql5, and returns True.
    ''' </summary>
    Public Function 基023F3続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim act As Boolean = False
        Try
            'SQL文の編集

            If 様式23HF03WK Is Nothing Then
                ' Exit Try skips the loop, so the function returns False without touching the
                ' database.
                act = False
                Exit Try
            End If

            Dim PName As String = ""

            ' Records are the array's columns. The loop ends at the first record whose field 0 is
            ' Nothing or whose field 1 is empty, so any records after a blank one are never
            ' processed.
            For j As Integer = 0 To 様式23HF03WK.GetLength(1) - 1
                If 様式23HF03WK(0, j) Is Nothing OrElse 様式23HF03WK(1, j) = "" Then
                    Exit For
                End If
                Dim IDX As String = 様式23HF03WK(0, j)
                ' Both tests are always evaluated because this is And, not AndAlso. The CONTL
                ' lookup filters on the year reformatted as yyyyMMdd, so a year string that
                ' Date.Parse cannot read throws and ends the whole run. TCD and HCD come from
                ' fields 1 and 2 through Val, so Val("13") gives 13 and an empty field gives 0.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23HF03WK(1, j)) & " AND HCD=" & Val(様式23HF03WK(2, j)), 0) = 1 And 様式23HF03WK(3, j) = 2 Then
                    Dim DH As String = ""
                    DH = ""
                    ' PName is reset for each record, so each UPDATE contains only that record's
                    ' values.
                    PName = ""
                    PName &= "UPDATE 様式23HF03N"
                    PName &= "   SET "
                    ' DH is empty for the first assignment and a comma for every later one, so the
                    ' SET list has no leading comma. Text fields 4 to 12 are quoted, with each
                    ' apostrophe doubled so the value stays inside the SQL string literal.
                    PName &= DH & "H01001 = '" & Replace(様式23HF03WK(4, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01002 = '" & Replace(様式23HF03WK(5, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01003 = '" & Replace(様式23HF03WK(6, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01004 = '" & Replace(様式23HF03WK(7, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01005 = '" & Replace(様式23HF03WK(8, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01006 = '" & Replace(様式23HF03WK(9, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01007 = '" & Replace(様式23HF03WK(10, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01008 = '" & Replace(様式23HF03WK(11, j), "'", "''") & "'" : DH = ","
                    PName &= DH & "H01009 = '" & Replace(様式23HF03WK(12, j), "'", "''") & "'" : DH = ","
                    ' Numeric columns go in unquoted through Val, which reads leading digits and
                    ' stops at the first character it can't use. For example, Val("12a") gives 12
                    ' and Val("") gives 0, so the SQL always gets a number.
                    PName &= DH & "H07101 = " & Val(様式23HF03WK(13, j)) : DH = ","
                    PName &= DH & "H07102 = " & Val(様式23HF03WK(14, j)) : DH = ","
                    PName &= DH & "H07103 = " & Val(様式23HF03WK(15, j)) : DH = ","
                    PName &= DH & "H07104 = " & Val(様式23HF03WK(16, j)) : DH = ","
                    PName &= DH & "H07105 = " & Val(様式23HF03WK(17, j)) : DH = ","
                    PName &= DH & "H07106 = " & Val(様式23HF03WK(18, j)) : DH = ","
                    PName &= DH & "H07107 = " & Val(様式23HF03WK(19, j)) : DH = ","
                    PName &= DH & "H07108 = " & Val(様式23HF03WK(20, j)) : DH = ","
                    PName &= DH & "H07109 = " & Val(様式23HF03WK(21, j)) : DH = ","
                    ' Array fields jump from 21 to 76 here, so fields 22 to 75 are not written by
                    ' this statement.
                    PName &= DH & "H07801 = " & Val(様式23HF03WK(76, j)) : DH = ","
                    PName &= DH & "H07802 = " & Val(様式23HF03WK(77, j)) : DH = ","
                    PName &= DH & "H07803 = " & Val(様式23HF03WK(78, j)) : DH = ","
                    PName &= DH & "H07804 = " & Val(様式23HF03WK(79, j)) : DH = ","
                    PName &= DH & "H07805 = " & Val(様式23HF03WK(80, j)) : DH = ","
                    PName &= DH & "H07806 = " & Val(様式23HF03WK(81, j)) : DH = ","
                    PName &= DH & "H07807 = " & Val(様式23HF03WK(82, j)) : DH = ","
                    PName &= DH & "H07808 = " & Val(様式23HF03WK(83, j)) : DH = ","
                    PName &= DH & "H07809 = " & Val(様式23HF03WK(84, j)) : DH = ","
                    PName &= DH & "H07901 = " & Val(様式23HF03WK(85, j)) : DH = ","
                    PName &= DH & "H07902 = " & Val(様式23HF03WK(86, j)) : DH = ","
                    PName &= DH & "H07903 = " & Val(様式23HF03WK(87, j)) : DH = ","
                    PName &= DH & "H07904 = " & Val(様式23HF03WK(88, j)) : DH = ","
                    PName &= DH & "H07905 = " & Val(様式23HF03WK(89, j)) : DH = ","
                    PName &= DH & "H07906 = " & Val(様式23HF03WK(90, j)) : DH = ","
                    PName &= DH & "H07907 = " & Val(様式23HF03WK(91, j)) : DH = ","
                    PName &= DH & "H07908 = " & Val(様式23HF03WK(92, j)) : DH = ","
                    PName &= DH & "H07909 = " & Val(様式23HF03WK(93, j)) : DH = ","
                    PName &= DH & "H08001 = " & Val(様式23HF03WK(94, j)) : DH = ","
                    PName &= DH & "H08002 = " & Val(様式23HF03WK(95, j)) : DH = ","
                    PName &= DH & "H08003 = " & Val(様式23HF03WK(96, j)) : DH = ","
                    PName &= DH & "H08004 = " & Val(様式23HF03WK(97, j)) : DH = ","
                    PName &= DH & "H08005 = " & Val(様式23HF03WK(98, j)) : DH = ","
                    PName &= DH & "H08006 = " & Val(様式23HF03WK(99, j)) : DH = ","
                    PName &= DH & "H08007 = " & Val(様式23HF03WK(100, j)) : DH = ","
                    PName &= DH & "H08008 = " & Val(様式23HF03WK(101, j)) : DH = ","
                    PName &= DH & "H08009 = " & Val(様式23HF03WK(102, j)) : DH = ","
                    PName &= DH & "H08101 = " & Val(様式23HF03WK(103, j)) : DH = ","
                    PName &= DH & "H08102 = " & Val(様式23HF03WK(104, j)) : DH = ","
                    PName &= DH & "H08103 = " & Val(様式23HF03WK(105, j)) : DH = ","
                    PName &= DH & "H08104 = " & Val(様式23HF03WK(106, j)) : DH = ","
                    PName &= DH & "H08105 = " & Val(様式23HF03WK(107, j)) : DH = ","
                    PName &= DH & "H08106 = " & Val(様式23HF03WK(108, j)) : DH = ","
                    PName &= DH & "H08107 = " & Val(様式23HF03WK(109, j)) : DH = ","
                    PName &= DH & "H08108 = " & Val(様式23HF03WK(110, j)) : DH = ","
                    PName &= DH & "H08109 = " & Val(様式23HF03WK(111, j)) : DH = ","
                    ' Array fields jump again, from 111 to 166, so fields 112 to 165 are not
                    ' written either.
                    PName &= DH & "H08801 = " & Val(様式23HF03WK(166, j)) : DH = ","
                    PName &= DH & "H08802 = " & Val(様式23HF03WK(167, j)) : DH = ","
                    PName &= DH & "H08803 = " & Val(様式23HF03WK(168, j)) : DH = ","
                    PName &= DH & "H08804 = " & Val(様式23HF03WK(169, j)) : DH = ","
                    PName &= DH & "H08805 = " & Val(様式23HF03WK(170, j)) : DH = ","
                    PName &= DH & "H08806 = " & Val(様式23HF03WK(171, j)) : DH = ","
                    PName &= DH & "H08807 = " & Val(様式23HF03WK(172, j)) : DH = ","
                    PName &= DH & "H08808 = " & Val(様式23HF03WK(173, j)) : DH = ","
                    PName &= DH & "H08809 = " & Val(様式23HF03WK(174, j)) : DH = ","
                    PName &= DH & "H08901 = " & Val(様式23HF03WK(175, j)) : DH = ","
                    PName &= DH & "H08902 = " & Val(様式23HF03WK(176, j)) : DH = ","
                    PName &= DH & "H08903 = " & Val(様式23HF03WK(177, j)) : DH = ","
                    PName &= DH & "H08904 = " & Val(様式23HF03WK(178, j)) : DH = ","
                    PName &= DH & "H08905 = " & Val(様式23HF03WK(179, j)) : DH = ","
                    PName &= DH & "H08906 = " & Val(様式23HF03WK(180, j)) : DH = ","
                    PName &= DH & "H08907 = " & Val(様式23HF03WK(181, j)) : DH = ","
                    PName &= DH & "H08908 = " & Val(様式23HF03WK(182, j)) : DH = ","
                    PName &= DH & "H08909 = " & Val(様式23HF03WK(183, j)) : DH = ","
                    PName &= DH & "H09001 = " & Val(様式23HF03WK(184, j)) : DH = ","
                    PName &= DH & "H09002 = " & Val(様式23HF03WK(185, j)) : DH = ","
                    PName &= DH & "H09003 = " & Val(様式23HF03WK(186, j)) : DH = ","
                    PName &= DH & "H09004 = " & Val(様式23HF03WK(187, j)) : DH = ","
                    PName &= DH & "H09005 = " & Val(様式23HF03WK(188, j)) : DH = ","
                    PName &= DH & "H09006 = " & Val(様式23HF03WK(189, j)) : DH = ","
                    PName &= DH & "H09007 = " & Val(様式23HF03WK(190, j)) : DH = ","
                    PName &= DH & "H09008 = " & Val(様式23HF03WK(191, j)) : DH = ","
                    PName &= DH & "H09009 = " & Val(様式23HF03WK(192, j)) : DH = ","
                    ' Field 193 is the last assignment, and the WHERE clause follows it directly,
                    ' so no trailing comma is left.
                    PName &= DH & "入力フラグ = " & Val(様式23HF03WK(193, j)) : DH = ","
                    PName &= " WHERE "
                    ' The WHERE clause matches 年度 against pﾈﾝﾄﾞ exactly as passed, with
                    ' apostrophes doubled, whereas the CONTL check above used the reformatted
                    ' date. The row is found by that year together with fields 1 and 2 as
                    ' prefecture number and insurer number.
                    PName &= "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    PName &= " AND 都道府県番号 = " & Val(様式23HF03WK(1, j))
                    PName &= " AND 保険者番号 = " & Val(様式23HF03WK(2, j))
                    ' Each qualifying record's statement is run as soon as it is built, one
                    ' statement per record.
                    Dim RCNT As Integer = DBC.ExecuteSql5(PName)
                End If
            Next

            ' True means the loop finished, not that any row was updated. It is still True when no
            ' record qualified.
            act = True
        Catch Ex As Exception
            Throw New Exception("基023F3続国入 " & Ex.Message, Ex)
        End Try
        基023F3続国入 = act
    End Function
#End Region

#Region "様式23F4-2　国保ファイルをワークへ"
    ''' <summary>
    ''' Reads gFILE line by line and appends one record per line to 様式23HF042W, copying selected CSV
    ''' columns into fixed fields. It returns True only if at least one line was read. A missing
    ''' file returns False and leaves the array unchanged.
    ''' </summary>
    Public Function 基023F42国WKIN(ByVal gFILE As String) As Boolean
        基023F42国WKIN = False
        ' DNO counts lines read, minus one. It becomes 0 on the first line and stays -1 for a file
        ' with no data, which the checks after the loop rely on.
        Dim DNO As Integer = -1
        Dim i As Integer = 0
        Dim reader As FileIO.TextFieldParser = Nothing
        Try
            If Not File.Exists(gFILE) Then
                基023F42国WKIN = False
                Exit Function
            End If

            ' Code page 932 is the Japanese Shift_JIS encoding, so the file is decoded as that and
            ' not as UTF-8.
            Dim ff As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            reader = New FileIO.TextFieldParser(gFILE, ff)

            'FileIO.FieldTypeを設定（Delimited区切り形式）
            reader.TextFieldType = FileIO.FieldType.Delimited


            ',（カンマ）で区切られている設定
            reader.SetDelimiters(",")
            '配列の再宣言
            If 様式23HF042W Is Nothing Then
                ' On the first call the array is created with fields 0 to 300 and a single record
                ' slot, which the first line fills.
                ReDim 様式23HF042W(300, 0)
                i = 0
            Else
                ' Later calls add one slot after the existing records. i points at that new slot,
                ' so the first line read lands there (DNO + i with DNO = 0). If the file is empty,
                ' this slot is given back after the loop.
                ReDim Preserve 様式23HF042W(300, 様式23HF042W.GetLength(1))
                ' For example, with 5 records already held, the array grows to 6 columns and i
                ' becomes 5. The first line then fills column 5, and each later line adds one more
                ' column.
                i = 様式23HF042W.GetLength(1) - 1
            End If

            Dim W As String() = Nothing
            Dim CS() As String = Nothing
            Dim X As Integer = 0

            'フィールドが終わりかを表す
            While reader.EndOfData = False
                '行を読み込む
                W = reader.ReadFields
                'カラム分解
                ReDim CS(500)
                ' CS is padded to 500 entries, so short lines read as empty strings instead of
                ' going out of range. Commas, apostrophes and semicolons are removed from every
                ' value, and columns beyond 500 are ignored.
                For X = 0 To 499
                    If X <= W.Length - 1 Then
                        CS(X) = W(X).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        CS(X) = ""
                    End If
                Next
                DNO = DNO + 1
                ' The first line uses the slot prepared before the loop, so the array only grows
                ' from the second line on.
                If DNO > 0 Then
                    ReDim Preserve 様式23HF042W(300, 様式23HF042W.GetLength(1))
                End If
                ' Every field of the new record is set to "" first, so unmapped fields, including
                ' field 3, are empty and never Nothing. The mapping that follows copies CSV
                ' columns 1 and 2 to fields 1 and 2. It then copies CSV groups 14–23, 35–44, 56–65
                ' and 77–86 to fields starting at 4, 5, 6 and 7, spaced 7 apart (4, 11, 18 and so
                ' on up to 67). Finally it copies CSV 97–106 to fields 144–153, trimming trailing
                ' spaces and removing double quotes from each value.
                For SUB1 As Integer = 0 To 様式23HF042W.GetLength(0) - 1
                    様式23HF042W(SUB1, DNO + i) = ""
                Next
                様式23HF042W(1, DNO + i) = CS(1).TrimEnd.Replace("""", "")
                様式23HF042W(2, DNO + i) = CS(2).TrimEnd.Replace("""", "")
                様式23HF042W(4, DNO + i) = CS(14).TrimEnd.Replace("""", "")
                様式23HF042W(11, DNO + i) = CS(15).TrimEnd.Replace("""", "")
                様式23HF042W(18, DNO + i) = CS(16).TrimEnd.Replace("""", "")
                様式23HF042W(25, DNO + i) = CS(17).TrimEnd.Replace("""", "")
                様式23HF042W(32, DNO + i) = CS(18).TrimEnd.Replace("""", "")
                様式23HF042W(39, DNO + i) = CS(19).TrimEnd.Replace("""", "")
                様式23HF042W(46, DNO + i) = CS(20).TrimEnd.Replace("""", "")
                様式23HF042W(53, DNO + i) = CS(21).TrimEnd.Replace("""", "")
                様式23HF042W(60, DNO + i) = CS(22).TrimEnd.Replace("""", "")
                様式23HF042W(67, DNO + i) = CS(23).TrimEnd.Replace("""", "")
                様式23HF042W(5, DNO + i) = CS(35).TrimEnd.Replace("""", "")
                様式23HF042W(12, DNO + i) = CS(36).TrimEnd.Replace("""", "")
                様式23HF042W(19, DNO + i) = CS(37).TrimEnd.Replace("""", "")
                様式23HF042W(26, DNO + i) = CS(38).TrimEnd.Replace("""", "")
                様式23HF042W(33, DNO + i) = CS(39).TrimEnd.Replace("""", "")
                様式23HF042W(40, DNO + i) = CS(40).TrimEnd.Replace("""", "")
                様式23HF042W(47, DNO + i) = CS(41).TrimEnd.Replace("""", "")
                様式23HF042W(54, DNO + i) = CS(42).TrimEnd.Replace("""", "")
                様式23HF042W(61, DNO + i) = CS(43).TrimEnd.Replace("""", "")
                様式23HF042W(68, DNO + i) = CS(44).TrimEnd.Replace("""", "")
                様式23HF042W(6, DNO + i) = CS(56).TrimEnd.Replace("""", "")
                様式23HF042W(13, DNO + i) = CS(57).TrimEnd.Replace("""", "")
                様式23HF042W(20, DNO + i) = CS(58).TrimEnd.Replace("""", "")
                様式23HF042W(27, DNO + i) = CS(59).TrimEnd.Replace("""", "")
                様式23HF042W(34, DNO + i) = CS(60).TrimEnd.Replace("""", "")
                様式23HF042W(41, DNO + i) = CS(61).TrimEnd.Replace("""", "")
                様式23HF042W(48, DNO + i) = CS(62).TrimEnd.Replace("""", "")
                様式23HF042W(55, DNO + i) = CS(63).TrimEnd.Replace("""", "")
                様式23HF042W(62, DNO + i) = CS(64).TrimEnd.Replace("""", "")
                様式23HF042W(69, DNO + i) = CS(65).TrimEnd.Replace("""", "")
                様式23HF042W(7, DNO + i) = CS(77).TrimEnd.Replace("""", "")
                様式23HF042W(14, DNO + i) = CS(78).TrimEnd.Replace("""", "")
                様式23HF042W(21, DNO + i) = CS(79).TrimEnd.Replace("""", "")
                様式23HF042W(28, DNO + i) = CS(80).TrimEnd.Replace("""", "")
                様式23HF042W(35, DNO + i) = CS(81).TrimEnd.Replace("""", "")
                様式23HF042W(42, DNO + i) = CS(82).TrimEnd.Replace("""", "")
                様式23HF042W(49, DNO + i) = CS(83).TrimEnd.Replace("""", "")
                様式23HF042W(56, DNO + i) = CS(84).TrimEnd.Replace("""", "")
                様式23HF042W(63, DNO + i) = CS(85).TrimEnd.Replace("""", "")
                様式23HF042W(70, DNO + i) = CS(86).TrimEnd.Replace("""", "")
                様式23HF042W(144, DNO + i) = CS(97).TrimEnd.Replace("""", "")
                様式23HF042W(145, DNO + i) = CS(98).TrimEnd.Replace("""", "")
                様式23HF042W(146, DNO + i) = CS(99).TrimEnd.Replace("""", "")
                様式23HF042W(147, DNO + i) = CS(100).TrimEnd.Replace("""", "")
                様式23HF042W(148, DNO + i) = CS(101).TrimEnd.Replace("""", "")
                様式23HF042W(149, DNO + i) = CS(102).TrimEnd.Replace("""", "")
                様式23HF042W(150, DNO + i) = CS(103).TrimEnd.Replace("""", "")
                様式23HF042W(151, DNO + i) = CS(104).TrimEnd.Replace("""", "")
                様式23HF042W(152, DNO + i) = CS(105).TrimEnd.Replace("""", "")
                様式23HF042W(153, DNO + i) = CS(106).TrimEnd.Replace("""", "")
            End While

            ' With no lines read, the slot added before the loop is removed again. If the array
            ' was created in this call, it ends with zero records but is not Nothing, so a later
            ' call takes the append branch with i = 0.
            If DNO < 0 Then ReDim Preserve 様式23HF042W(300, i - 1)
            ' When an exception is rethrown, Finally closes the reader instead.
            reader.Close()
            ' A file with no data lines returns False even though it exists.
            If DNO >= 0 Then
                基023F42国WKIN = True
            End If

            ' Exit Function inside Try still runs the Finally block.
            Exit Function

        Catch Ex As Exception
            ' The original exception is kept as the inner exception, and the method name is put in
            ' front of its message.
            Throw New Exception("基023F42国WKIN " & Ex.Message, Ex)
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Writes gDIV into field 3 of every record whose field 3 is empty. Called right after
    ''' 基023F42国WKIN, this tags the records that call just appended while keeping the codes already
    ''' on earlier records.
    ''' </summary>
    Public Function 基023F42国WK_DIV(ByVal gDIV As String) As Boolean
        Dim act As Boolean = False
        Try
            ' If 様式23HF042W is Nothing, GetLength throws, and the error is rethrown below with the
            ' method name.
            For DNO As Integer = 0 To 様式23HF042W.GetLength(1) - 1
                ' VB string comparison treats Nothing as equal to "", so a field 3 that is Nothing
                ' is filled as well.
                If 様式23HF042W(3, DNO) = "" Then
                    様式23HF042W(3, DNO) = gDIV
                End If
            Next
            act = True
        Catch ex As Exception
            Throw New Exception("基023F42国WK_DIV " & ex.Message, ex)
        End Try
        ' Returns True once every record has been checked. A failure surfaces as an exception, not
        ' as False.
        Return act
    End Function
#End Region

End Class
