' Loads health-insurance form data between CSV files, in-memory work arrays and the database.
' 基022国入 walks the 様式22HWK work array column by column. For each column that a CONTL lookup
' confirms, it writes the numeric cells into the matching 様式22H row with one UPDATE. 基023F12国WKIN
' reads a comma-separated file in code page 932 and appends one column per record to 様式23HF012W,
' which keeps its contents across calls, so several files can be stacked. Appended columns leave
' row 3 blank, and 基023F12国WK_DIV fills every blank row 3 with a given code, so it belongs right
' after each load to tag only the new columns.
Imports LANRITRA.COMMON
Imports LANRITRA.ConstCls
Imports System.IO
Imports System.Web

Partial Public Class FPDCLASSck

    '********************************************************************
    ' 概要：インポート 基幹22-1H
    '
    '********************************************************************
    Public Function 基022国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基022国入 = False

        ' Any failure goes to the Catch below and is rethrown, so False is returned only when the
        ' work array is Nothing.
        Try

            ' With no work array the database is untouched and the result stays False; an array
            ' with zero columns skips the loop and returns True.
            If 様式22HWK Is Nothing Then Exit Try

            Dim selSQL As String = ""

            ' Each column is one record: row 1 holds the prefecture code and row 2 the insurer
            ' code used as keys, and the other rows hold values. The loop stops at the first
            ' column whose row 0 is Nothing or whose row 1 is blank (Nothing also equals "" in
            ' this comparison), so any filled columns after that gap are never written.
            For i As Integer = 0 To 様式22HWK.GetLength(1) - 1

                If 様式22HWK(0, i) Is Nothing OrElse 様式22HWK(1, i) = "" Then Exit For

                ' Date.Parse runs here, inside the loop, so an unparseable pﾈﾝﾄﾞ throws only once
                ' at least one column passes the stop test. Val turns the codes into numbers, so a
                ' non-numeric code is looked up as 0.
                Dim wRec As String = ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HWK(1, i)) & " AND HCD=" & Val(様式22HWK(2, i)), 0)

                ' Only a result equal to 1 produces an UPDATE; any other number skips the column
                ' without notice. The comparison converts the returned string to a number, so a
                ' non-numeric result throws.
                If wRec = 1 Then

                    Dim wCOM As String = ""

                    ' wCOM is empty before the first SET item and "," after every item, so the
                    ' list gets separators without a leading comma; items can be reordered as long
                    ' as this reset stays ahead of them.
                    wCOM = ""

                    ' The statement is rebuilt from scratch for each column, giving one UPDATE per
                    ' record.
                    selSQL = ""
                    selSQL = selSQL & "UPDATE 様式22H"
                    selSQL = selSQL & "   SET "

                    ' Every cell passes through Val, so blank or non-numeric cells are written as
                    ' 0 and only numeric text reaches the SQL. For example, "1,234" becomes 1
                    ' because Val stops at the comma.
                    selSQL = selSQL & wCOM & "H011 = " & Val(様式22HWK(3, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H012 = " & Val(様式22HWK(4, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H013 = " & Val(様式22HWK(5, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H014 = " & Val(様式22HWK(6, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H015 = " & Val(様式22HWK(7, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H016 = " & Val(様式22HWK(8, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H013A = " & Val(様式22HWK(9, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H014A = " & Val(様式22HWK(10, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H015A = " & Val(様式22HWK(11, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H016A = " & Val(様式22HWK(12, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H013B = " & Val(様式22HWK(13, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H014B = " & Val(様式22HWK(14, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H015B = " & Val(様式22HWK(15, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H016B = " & Val(様式22HWK(16, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H017 = " & Val(様式22HWK(17, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H018 = " & Val(様式22HWK(18, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H019 = " & Val(様式22HWK(19, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H020 = " & Val(様式22HWK(20, i)) : wCOM = ","

                    ' Rows are not mapped in order: row 21 is not read, and H041 takes row 57
                    ' although it sits between H022 and H023.
                    selSQL = selSQL & wCOM & "H022 = " & Val(様式22HWK(22, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H041 = " & Val(様式22HWK(57, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H023 = " & Val(様式22HWK(23, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H024 = " & Val(様式22HWK(24, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H025 = " & Val(様式22HWK(25, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H026 = " & Val(様式22HWK(26, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H023A = " & Val(様式22HWK(27, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H024A = " & Val(様式22HWK(28, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H025A = " & Val(様式22HWK(29, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H026A = " & Val(様式22HWK(30, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H023B = " & Val(様式22HWK(31, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H024B = " & Val(様式22HWK(32, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H025B = " & Val(様式22HWK(33, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H026B = " & Val(様式22HWK(34, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H027 = " & Val(様式22HWK(35, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H028 = " & Val(様式22HWK(36, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H029 = " & Val(様式22HWK(37, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H030 = " & Val(様式22HWK(38, i)) : wCOM = ","

                    ' The source rows jump here from 38 to 79, and rows 39–56 and 58–78 are not
                    ' written by this method.
                    selSQL = selSQL & wCOM & "H056 = " & Val(様式22HWK(79, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H057 = " & Val(様式22HWK(80, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H058 = " & Val(様式22HWK(81, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H059 = " & Val(様式22HWK(82, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H060 = " & Val(様式22HWK(83, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H071 = " & Val(様式22HWK(94, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H078 = " & Val(様式22HWK(101, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H079 = " & Val(様式22HWK(102, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H080 = " & Val(様式22HWK(103, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H081 = " & Val(様式22HWK(104, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H088 = " & Val(様式22HWK(111, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H089 = " & Val(様式22HWK(112, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H090 = " & Val(様式22HWK(113, i)) : wCOM = ","

                    ' A and B columns interleave in the array. H081A and H081B read rows 114 and
                    ' 115. H088A, H089A and H090A read the even rows 122, 124 and 126, and their B
                    ' partners read the odd rows 123, 125 and 127. Rows 116–121 are unused.
                    selSQL = selSQL & wCOM & "H081A = " & Val(様式22HWK(114, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H088A = " & Val(様式22HWK(122, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H089A = " & Val(様式22HWK(124, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H090A = " & Val(様式22HWK(126, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H081B = " & Val(様式22HWK(115, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H088B = " & Val(様式22HWK(123, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H089B = " & Val(様式22HWK(125, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H090B = " & Val(様式22HWK(127, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H091 = " & Val(様式22HWK(128, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H092 = " & Val(様式22HWK(129, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H092A = " & Val(様式22HWK(130, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H092B = " & Val(様式22HWK(131, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H093 = " & Val(様式22HWK(132, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H094 = " & Val(様式22HWK(133, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H095 = " & Val(様式22HWK(134, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H095A = " & Val(様式22HWK(135, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H095B = " & Val(様式22HWK(136, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H096 = " & Val(様式22HWK(137, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H097 = " & Val(様式22HWK(138, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H098 = " & Val(様式22HWK(139, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H098A = " & Val(様式22HWK(140, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H098B = " & Val(様式22HWK(141, i)) : wCOM = ","

                    selSQL = selSQL & wCOM & "H099 = " & Val(様式22HWK(142, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "H100 = " & Val(様式22HWK(143, i)) : wCOM = ","

                    ' Rows 144–162 are skipped, and the A-prefixed columns read rows 163–178 one
                    ' after another.
                    selSQL = selSQL & wCOM & "A111 = " & Val(様式22HWK(163, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A112 = " & Val(様式22HWK(164, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A112A = " & Val(様式22HWK(165, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A112B = " & Val(様式22HWK(166, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A113 = " & Val(様式22HWK(167, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A114 = " & Val(様式22HWK(168, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A115 = " & Val(様式22HWK(169, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A115A = " & Val(様式22HWK(170, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A115B = " & Val(様式22HWK(171, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A116 = " & Val(様式22HWK(172, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A117 = " & Val(様式22HWK(173, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A118 = " & Val(様式22HWK(174, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A118A = " & Val(様式22HWK(175, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A118B = " & Val(様式22HWK(176, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A119 = " & Val(様式22HWK(177, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "A120 = " & Val(様式22HWK(178, i)) : wCOM = ","

                    ' The three input flags come from rows 195–197, after another unused gap.
                    selSQL = selSQL & wCOM & "入力フラグ = " & Val(様式22HWK(195, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "入力フラグ２ = " & Val(様式22HWK(196, i)) : wCOM = ","
                    selSQL = selSQL & wCOM & "入力フラグ３ = " & Val(様式22HWK(197, i)) : wCOM = ","

                    ' No trailing comma needs removing, because wCOM only ever prefixes an item.
                    selSQL = selSQL & " WHERE "

                    ' The UPDATE matches on the raw pﾈﾝﾄﾞ text with single quotes doubled, not on
                    ' the yyyyMMdd form used in the CONTL check. Which row is hit therefore
                    ' depends on how 年度 compares with the text as passed in.
                    selSQL = selSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The keys go through Val in the same way as in the CONTL lookup, so both
                    ' statements use the same numeric codes.
                    selSQL = selSQL & " AND 都道府県番号 = " & Val(様式22HWK(1, i))
                    selSQL = selSQL & " AND 保険者番号 = " & Val(様式22HWK(2, i))

                    ' The returned value is not examined, so an UPDATE that matches no row leaves
                    ' the method's result unchanged.
                    Dim wRET As Integer = DBC.ExecuteSql5(selSQL)
                End If
            Next

            基022国入 = True

        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基022国入 " & ex.Message, ex)
        End Try
    End Function

    '********************************************************************
    ' 概要：CSV 基幹23-12
    '
    '********************************************************************
    Public Function 基023F12国WKIN(ByVal gFILE As String) As Boolean
        基023F12国WKIN = False
        ' Declared outside Try so that Finally can close the parser on every path.
        Dim parser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            'ファイルが存在しない場合
            If Not System.IO.File.Exists(gFILE) Then
                ' A missing file returns False before any resize, so 様式23HF012W keeps exactly its
                ' previous shape.
                Exit Try

            End If

            ' Holds records read minus one: -1 means none yet and 0 means the first record.
            Dim wCSVCNT As Integer = -1

            Dim i As Integer
            ' Column index where the first new record is placed; later records follow it in
            ' sequence.
            Dim wHCNT As Integer = 0
            ' Code page 932 is passed to the parser so the file's bytes are decoded in that
            ' encoding.
            Dim enc As System.Text.Encoding = _
                System.Text.Encoding.GetEncoding(932)

            ' テキストフィールドパーサーオブジェクトの生成
            parser = New Microsoft.VisualBasic.FileIO. _
                                TextFieldParser(gFILE, enc)

            ' フィールドの種類を区切り文字形式に設定()
            parser.TextFieldType = Microsoft.VisualBasic.FileIO. _
                        FieldType.Delimited

            ' 区切り文字をカンマに設定()
            parser.SetDelimiters(",")

            ' A fresh array gets one empty column at index 0, reserved for the first record.
            If 様式23HF012W Is Nothing Then
                ReDim 様式23HF012W(300, 0)
                wHCNT = 0
            Else
                ' An existing array gains one column at its end, and wHCNT points to it. For
                ' example, with 3 columns the new size is 4 and wHCNT is 3. ReDim Preserve may
                ' only change the last dimension, so an existing array must already have an upper
                ' bound of 300 in its first dimension, or this throws.
                ReDim Preserve 様式23HF012W(300, 様式23HF012W.GetLength(1))
                wHCNT = 様式23HF012W.GetLength(1) - 1
            End If

            ' フィールドを読み込む(1行毎に配列を返す)
            While Not parser.EndOfData

                ' The parser splits the line on commas and handles quoted fields itself before
                ' this code sees them.
                Dim CSVData() As String = parser.ReadFields()

                Dim TxtData() As String = Nothing
                ' Indexes 0–499 are filled, so a short record maps blanks instead of throwing, and
                ' fields past index 499 are dropped.
                ReDim TxtData(500)

                For i = 0 To 499

                    '項目数が足りない場合
                    If i <= CSVData.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field, so a
                        ' quoted "1,200" arrives as 1200.
                        TxtData(i) = CSVData(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        TxtData(i) = ""
                    End If
                Next
                ' Counted before use, so the first record gets index 0.
                wCSVCNT += 1

                ' The first record reuses the column reserved before the loop, and each later
                ' record adds one more, so column wCSVCNT + wHCNT always exists. For example,
                ' starting from 3 columns, records go to columns 3, 4 and 5.
                If wCSVCNT > 0 Then
                    ReDim Preserve 様式23HF012W(300, 様式23HF012W.GetLength(1))
                End If

                ' All 301 rows of the new column start as "", so unmapped rows hold empty strings
                ' rather than Nothing; row 3 in particular stays blank for 基023F12国WK_DIV. Fixed
                ' CSV positions then go to fixed rows. Each group of eight fields is spread 7 rows
                ' apart: field 15 goes to row 4, field 16 to row 11, and so on up to field 22 at
                ' row 53. Fields 98–105 go to rows 116–123 in order.
                For i = 0 To 様式23HF012W.GetLength(0) - 1
                    様式23HF012W(i, wCSVCNT + wHCNT) = ""
                Next


                様式23HF012W(1, wCSVCNT + wHCNT) = TxtData(1).TrimEnd.Replace("""", "")      '様式番号
                様式23HF012W(2, wCSVCNT + wHCNT) = TxtData(2).TrimEnd.Replace("""", "")      '都道府県番号

                '↓（列設定）

                '４行 (基幹23-12 No.15～No.22)
                様式23HF012W(4, wCSVCNT + wHCNT) = TxtData(15).TrimEnd.Replace("""", "")     '実件数(手術)(1)
                様式23HF012W(11, wCSVCNT + wHCNT) = TxtData(16).TrimEnd.Replace("""", "")    '実件数(手術)(2)
                様式23HF012W(18, wCSVCNT + wHCNT) = TxtData(17).TrimEnd.Replace("""", "")    '実件数(手術)(3)
                様式23HF012W(25, wCSVCNT + wHCNT) = TxtData(18).TrimEnd.Replace("""", "")    '実件数(手術)(4)
                様式23HF012W(32, wCSVCNT + wHCNT) = TxtData(19).TrimEnd.Replace("""", "")    '実件数(手術)(5)
                様式23HF012W(39, wCSVCNT + wHCNT) = TxtData(20).TrimEnd.Replace("""", "")    '実件数(手術)(6)
                様式23HF012W(46, wCSVCNT + wHCNT) = TxtData(21).TrimEnd.Replace("""", "")    '実件数(手術)(7)
                様式23HF012W(53, wCSVCNT + wHCNT) = TxtData(22).TrimEnd.Replace("""", "")    '実件数(手術)(8)

                '５行 (基幹23-12 No.36～No.43)
                様式23HF012W(5, wCSVCNT + wHCNT) = TxtData(36).TrimEnd.Replace("""", "")     '実日数(1)
                様式23HF012W(12, wCSVCNT + wHCNT) = TxtData(37).TrimEnd.Replace("""", "")    '実日数(2)
                様式23HF012W(19, wCSVCNT + wHCNT) = TxtData(38).TrimEnd.Replace("""", "")    '実日数(3)
                様式23HF012W(26, wCSVCNT + wHCNT) = TxtData(39).TrimEnd.Replace("""", "")    '実日数(4)
                様式23HF012W(33, wCSVCNT + wHCNT) = TxtData(40).TrimEnd.Replace("""", "")    '実日数(5)
                様式23HF012W(40, wCSVCNT + wHCNT) = TxtData(41).TrimEnd.Replace("""", "")    '実日数(6)
                様式23HF012W(47, wCSVCNT + wHCNT) = TxtData(42).TrimEnd.Replace("""", "")    '実日数(7)
                様式23HF012W(54, wCSVCNT + wHCNT) = TxtData(43).TrimEnd.Replace("""", "")    '実日数(8)

                '６行 (基幹23-12 No.57～No.64)
                様式23HF012W(6, wCSVCNT + wHCNT) = TxtData(57).TrimEnd.Replace("""", "")     '実日数（特掲）(1)
                様式23HF012W(13, wCSVCNT + wHCNT) = TxtData(58).TrimEnd.Replace("""", "")    '実日数（特掲）(2)
                様式23HF012W(20, wCSVCNT + wHCNT) = TxtData(59).TrimEnd.Replace("""", "")    '実日数（特掲）(3)
                様式23HF012W(27, wCSVCNT + wHCNT) = TxtData(60).TrimEnd.Replace("""", "")    '実日数（特掲）(4)
                様式23HF012W(34, wCSVCNT + wHCNT) = TxtData(61).TrimEnd.Replace("""", "")    '実日数（特掲）(5)
                様式23HF012W(41, wCSVCNT + wHCNT) = TxtData(62).TrimEnd.Replace("""", "")    '実日数（特掲）(6)
                様式23HF012W(48, wCSVCNT + wHCNT) = TxtData(63).TrimEnd.Replace("""", "")    '実日数（特掲）(7)
                様式23HF012W(55, wCSVCNT + wHCNT) = TxtData(64).TrimEnd.Replace("""", "")    '実日数（特掲）(8)

                '７行 (基幹23-12 No.78～No.85)
                様式23HF012W(7, wCSVCNT + wHCNT) = TxtData(78).TrimEnd.Replace("""", "")     '算定回数(1)
                様式23HF012W(14, wCSVCNT + wHCNT) = TxtData(79).TrimEnd.Replace("""", "")    '算定回数(2)
                様式23HF012W(21, wCSVCNT + wHCNT) = TxtData(80).TrimEnd.Replace("""", "")    '算定回数(3)
                様式23HF012W(28, wCSVCNT + wHCNT) = TxtData(81).TrimEnd.Replace("""", "")    '算定回数(4)
                様式23HF012W(35, wCSVCNT + wHCNT) = TxtData(82).TrimEnd.Replace("""", "")    '算定回数(5)
                様式23HF012W(42, wCSVCNT + wHCNT) = TxtData(83).TrimEnd.Replace("""", "")    '算定回数(6)
                様式23HF012W(49, wCSVCNT + wHCNT) = TxtData(84).TrimEnd.Replace("""", "")    '算定回数(7)
                様式23HF012W(56, wCSVCNT + wHCNT) = TxtData(85).TrimEnd.Replace("""", "")    '算定回数(8)

                '１７行 (基幹23-12 No.98～No.105)
                様式23HF012W(116, wCSVCNT + wHCNT) = TxtData(98).TrimEnd.Replace("""", "")    '再診時（１０分以上）
                様式23HF012W(117, wCSVCNT + wHCNT) = TxtData(99).TrimEnd.Replace("""", "")    '再診時（１０分未満）
                様式23HF012W(118, wCSVCNT + wHCNT) = TxtData(100).TrimEnd.Replace("""", "")    '診療所の再診時（院外処方の場合）
                様式23HF012W(119, wCSVCNT + wHCNT) = TxtData(101).TrimEnd.Replace("""", "")    '診療所の再診時（その他の場合）
                様式23HF012W(120, wCSVCNT + wHCNT) = TxtData(102).TrimEnd.Replace("""", "")    '再診時（１０分以上）の実日数
                様式23HF012W(121, wCSVCNT + wHCNT) = TxtData(103).TrimEnd.Replace("""", "")    '再診時（１０分未満）の実日数
                様式23HF012W(122, wCSVCNT + wHCNT) = TxtData(104).TrimEnd.Replace("""", "")    '診療所の再診時（院外処方の場合）の実日数
                様式23HF012W(123, wCSVCNT + wHCNT) = TxtData(105).TrimEnd.Replace("""", "")    '診療所の再診時（その他の場合）の実日数

            End While

            ' With no records, the column reserved before the loop is removed again. If the array
            ' started as Nothing, wHCNT is 0, so the result is an array with no columns rather
            ' than Nothing.
            If wCSVCNT < 0 Then ReDim Preserve 様式23HF012W(300, wHCNT - 1)
            ' Closing here releases the file on the normal path; Finally repeats it for the
            ' exception path.
            parser.Close()

            ' True only when at least one record was read, so an existing but empty file returns
            ' False.
            If wCSVCNT >= 0 Then
                基023F12国WKIN = True
            End If

            Exit Try

        Catch ex As Exception
            ' Wraps parse and resize errors with the method name; a partly loaded file leaves the
            ' columns already appended in the array.
            Throw New Exception("基023F12国WKIN " & ex.Message, ex)
        Finally
            If parser IsNot Nothing Then parser.Close()
        End Try
    End Function
    '********************************************************************
    ' 概要：診療区分 区分ＤＩＶ
    '
    '********************************************************************
    Public Function 基023F12国WK_DIV(ByVal gDIV As String) As Boolean
        基023F12国WK_DIV = False

        Try

            ' Every column whose row 3 is blank or Nothing receives gDIV, while columns tagged by
            ' an earlier call keep their code. Running this right after 基023F12国WKIN therefore
            ' tags only the columns that load appended. 様式23HF012W must exist beforehand, or this
            ' line throws.
            For i As Integer = 0 To 様式23HF012W.GetLength(1) - 1
                If 様式23HF012W(3, i) = "" Then
                    様式23HF012W(3, i) = gDIV
                End If
            Next

            基023F12国WK_DIV = True

        Catch ex As Exception
            ' The error is rethrown with the method name prefixed and the original kept as the
            ' inner exception.
            Throw New Exception("基023F12国WK_DIV " & ex.Message, ex)
        End Try
    End Function
End Class
