' Moves prefecture and insurer records between in-memory work tables and the database. 基022F3続国入
' walks 様式22HF3WK, which holds one record per column, and runs an UPDATE of 様式22HF3N for each
' record that a CONTL lookup marks with 1 and whose field 3 is 2. 基022F42国WKIN appends the records
' of a comma-separated file to 様式22HF42WK, copying chosen file fields into fixed slots and leaving
' slot 3 empty. 基022F42国WK_DIV then fills every empty slot 3, so calling the pair once per file
' tags each file's rows with that file's value. The two private helpers escape text and check
' integers before they are spliced into SQL.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Globalization
Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Returns False without touching the database when 様式22HF3WK is Nothing, and True once records
    ''' up to the first blank one are handled. Any error, including a year that Date.Parse cannot
    ''' read, is rethrown with the method name in front.
    ''' </summary>
    Public Function 基022F3続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim mESTR As String = ""
        Dim mKOMOKU As String = ""
        Dim mCNT As Integer
        Dim I As Integer
        基022F3続国入 = False
        Try
            If 様式22HF3WK Is Nothing Then
                基022F3続国入 = False
                GoTo exitr
            End If

            For I = 0 To 様式22HF3WK.GetLength(1) - 1
                ' Processing stops at the first record whose field 0 is Nothing or whose field 1
                ' is empty; VB's = treats Nothing as equal to "", so a Nothing field 1 stops it
                ' too, and records after that gap are never examined.
                If 様式22HF3WK(0, I) Is Nothing OrElse 様式22HF3WK(1, I) = "" Then Exit For
                mKOMOKU = 様式22HF3WK(0, I)

                ' The CONTL lookup gets the year as a parsed date in yyyyMMdd form, with field 1
                ' as TCD and field 2 as HCD, both checked as integers first. And does not
                ' short-circuit, so field 3 is converted for every record, and text CDbl cannot
                ' read throws even when the lookup result is not 1.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & 数値項目_36(様式22HF3WK(1, I)) & " AND HCD=" & 数値項目_36(様式22HF3WK(2, I)), 0)) = 1 And CDbl(様式22HF3WK(3, I)) = 2 Then

                    Dim mITEM As String = ""
                    Dim mSCOMA As String = ""

                    mITEM = ""
                    ' mSCOMA is the separator put before each assignment: empty before the first,
                    ' a comma after, so the list reads H01001 = 'a',H01002 = 'b' with no leading
                    ' comma.
                    mITEM = "" : mSCOMA = ""

                    mESTR = "" : mESTR = mESTR & "UPDATE 様式22HF3N"
                    ' The nine text columns H01001 to H01009 take fields 4 to 12, each in single
                    ' quotes after 文字項目_36 doubles any quote inside, so ab'c is written as
                    ' 'ab''c'.
                    mESTR = mESTR & "   SET "

                    '項目= '値'
                    mESTR = mESTR & mSCOMA & "H01001 = '" & 文字項目_36(様式22HF3WK(4, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01002 = '" & 文字項目_36(様式22HF3WK(5, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01003 = '" & 文字項目_36(様式22HF3WK(6, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01004 = '" & 文字項目_36(様式22HF3WK(7, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01005 = '" & 文字項目_36(様式22HF3WK(8, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01006 = '" & 文字項目_36(様式22HF3WK(9, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01007 = '" & 文字項目_36(様式22HF3WK(10, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01008 = '" & 文字項目_36(様式22HF3WK(11, I)) & "'" : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H01009 = '" & 文字項目_36(様式22HF3WK(12, I)) & "'" : mSCOMA = ","

                    '項目= '値'
                    mESTR = mESTR & mSCOMA & "H07101 = " & Val(様式22HF3WK(13, I)) : mSCOMA = ","
                    ' The numeric columns take Val of their field, unquoted: Val stops at the
                    ' first character it cannot read, so 12abc writes 12 and an empty field writes
                    ' 0.
                    mESTR = mESTR & mSCOMA & "H07102 = " & Val(様式22HF3WK(14, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07103 = " & Val(様式22HF3WK(15, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07104 = " & Val(様式22HF3WK(16, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07105 = " & Val(様式22HF3WK(17, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07106 = " & Val(様式22HF3WK(18, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07107 = " & Val(様式22HF3WK(19, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07108 = " & Val(様式22HF3WK(20, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07109 = " & Val(様式22HF3WK(21, I)) : mSCOMA = ","

                    ' The field index jumps from 21 to 76 here; fields 22 to 75 are not written.
                    mESTR = mESTR & mSCOMA & "H07801 = " & Val(様式22HF3WK(76, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07802 = " & Val(様式22HF3WK(77, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07803 = " & Val(様式22HF3WK(78, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07804 = " & Val(様式22HF3WK(79, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07805 = " & Val(様式22HF3WK(80, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07806 = " & Val(様式22HF3WK(81, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07807 = " & Val(様式22HF3WK(82, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07808 = " & Val(様式22HF3WK(83, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07809 = " & Val(様式22HF3WK(84, I)) : mSCOMA = ","

                    mESTR = mESTR & mSCOMA & "H07901 = " & Val(様式22HF3WK(85, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07902 = " & Val(様式22HF3WK(86, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07903 = " & Val(様式22HF3WK(87, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07904 = " & Val(様式22HF3WK(88, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07905 = " & Val(様式22HF3WK(89, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07906 = " & Val(様式22HF3WK(90, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07907 = " & Val(様式22HF3WK(91, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07908 = " & Val(様式22HF3WK(92, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H07909 = " & Val(様式22HF3WK(93, I)) : mSCOMA = ","

                    mESTR = mESTR & mSCOMA & "H08001 = " & Val(様式22HF3WK(94, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08002 = " & Val(様式22HF3WK(95, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08003 = " & Val(様式22HF3WK(96, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08004 = " & Val(様式22HF3WK(97, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08005 = " & Val(様式22HF3WK(98, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08006 = " & Val(様式22HF3WK(99, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08007 = " & Val(様式22HF3WK(100, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08008 = " & Val(様式22HF3WK(101, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08009 = " & Val(様式22HF3WK(102, I)) : mSCOMA = ","

                    mESTR = mESTR & mSCOMA & "H08101 = " & Val(様式22HF3WK(103, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08102 = " & Val(様式22HF3WK(104, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08103 = " & Val(様式22HF3WK(105, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08104 = " & Val(様式22HF3WK(106, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08105 = " & Val(様式22HF3WK(107, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08106 = " & Val(様式22HF3WK(108, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08107 = " & Val(様式22HF3WK(109, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08108 = " & Val(様式22HF3WK(110, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08109 = " & Val(様式22HF3WK(111, I)) : mSCOMA = ","

                    ' Another jump, from 111 to 166; fields 112 to 165 are not written.
                    mESTR = mESTR & mSCOMA & "H08801 = " & Val(様式22HF3WK(166, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08802 = " & Val(様式22HF3WK(167, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08803 = " & Val(様式22HF3WK(168, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08804 = " & Val(様式22HF3WK(169, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08805 = " & Val(様式22HF3WK(170, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08806 = " & Val(様式22HF3WK(171, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08807 = " & Val(様式22HF3WK(172, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08808 = " & Val(様式22HF3WK(173, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08809 = " & Val(様式22HF3WK(174, I)) : mSCOMA = ","

                    mESTR = mESTR & mSCOMA & "H08901 = " & Val(様式22HF3WK(175, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08902 = " & Val(様式22HF3WK(176, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08903 = " & Val(様式22HF3WK(177, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08904 = " & Val(様式22HF3WK(178, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08905 = " & Val(様式22HF3WK(179, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08906 = " & Val(様式22HF3WK(180, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08907 = " & Val(様式22HF3WK(181, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08908 = " & Val(様式22HF3WK(182, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H08909 = " & Val(様式22HF3WK(183, I)) : mSCOMA = ","

                    mESTR = mESTR & mSCOMA & "H09001 = " & Val(様式22HF3WK(184, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09002 = " & Val(様式22HF3WK(185, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09003 = " & Val(様式22HF3WK(186, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09004 = " & Val(様式22HF3WK(187, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09005 = " & Val(様式22HF3WK(188, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09006 = " & Val(様式22HF3WK(189, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09007 = " & Val(様式22HF3WK(190, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09008 = " & Val(様式22HF3WK(191, I)) : mSCOMA = ","
                    mESTR = mESTR & mSCOMA & "H09009 = " & Val(様式22HF3WK(192, I)) : mSCOMA = ","

                    '出力条件指定
                    mESTR = mESTR & " WHERE "
                    ' The year here is the parameter text as given, only escaped, not the yyyyMMdd
                    ' form used for the CONTL lookup, so the row must have 年度 equal to pﾈﾝﾄﾞ
                    ' itself.
                    mESTR = mESTR & "年度 = '" & 文字項目_36(pﾈﾝﾄﾞ) & "'"
                    ' Both key numbers go in unquoted after 数値項目_36 confirms they are integers; a
                    ' value such as 1.5 throws FormatException, which ends the method so later
                    ' records are not processed.
                    mESTR = mESTR & " AND 都道府県番号 = " & 数値項目_36(様式22HF3WK(1, I))
                    mESTR = mESTR & " AND 保険者番号 = " & 数値項目_36(様式22HF3WK(2, I))

                    ' One statement is sent per qualifying record, in record order.
                    mCNT = DBC.ExecuteSql5(mESTR)

                End If
            Next I

            基022F3続国入 = True

            Exit Function
        Catch ex As Exception
            ' The caught exception is kept as InnerException; the message gains the method name to
            ' show which step failed.
            Throw New Exception("基022F3続国入 " & ex.Message, ex)
        End Try
' Reached only through the GoTo for a Nothing array, so the False set at the start is returned.
exitr:

    End Function

    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal: Nothing becomes an empty string and each
    ''' single quote is doubled, so it's becomes it''s.
    ''' </summary>
    Private Shared Function 文字項目_36(ByVal pVal As String) As String
        If pVal Is Nothing Then Return ""
        Return pVal.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Throws FormatException, with the value in the message, unless the text is an integer.
    ''' NumberStyles.Integer with the invariant culture accepts a leading sign and surrounding
    ''' spaces, so -12 and " 7 " pass, while 1.5, 1,000, empty text and Nothing fail.
    ''' </summary>
    Private Shared Function 数値項目_36(ByVal pVal As String) As String
        Dim mNum As Decimal
        If pVal Is Nothing OrElse Not Decimal.TryParse(pVal, NumberStyles.Integer, CultureInfo.InvariantCulture, mNum) Then
            Throw New FormatException("数値項目_36 " & pVal)
        End If
        ' The text, not the parsed number, is returned, so spaces or a plus sign reach the SQL as
        ' written.
        Return pVal
    End Function

    ''' <summary>
    ''' Returns False when the file does not exist or holds no records, True when at least one
    ''' record was appended after the rows 様式22HF42WK already holds; read errors are rethrown with
    ''' the method name prefixed.
    ''' </summary>
    Public Function 基022F42国WKIN(ByVal gFILE As String) As Boolean
        基022F42国WKIN = False
        Dim mReadTxt As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            If File.Exists(gFILE) = False Then
                基022F42国WKIN = False
                GoTo exitr
            End If

            Dim mROW As Integer = -1
            Dim mWKGYO As Integer = 0
            ' Code page 932 is the Japanese Shift JIS code page, so the file is decoded as Shift
            ' JIS rather than UTF-8.
            Dim mCEncoding As Encoding = Encoding.GetEncoding(932)
            mReadTxt = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, mCEncoding)

            With mReadTxt
                .TextFieldType = FileIO.FieldType.Delimited    '区切り文字形式
                ' TextFieldParser by default also honours fields wrapped in double quotes; any
                ' quote characters left are stripped again as each value is stored.
                .SetDelimiters(",")

                If 様式22HF42WK Is Nothing Then
                    ' A new array has 301 slots per record, indices 0 to 300, and one empty record
                    ' column that the first record fills.
                    ReDim 様式22HF42WK(300, 0) : mWKGYO = 0
                Else
                    ' One empty row is added and writing starts there, so a new file is appended
                    ' after the rows already held. With 5 rows held, the length becomes 6, mWKGYO
                    ' is 5, the first record goes to index 5 and the next to 6. If the file has no
                    ' records, this added row is given back after the loop.
                    ReDim Preserve 様式22HF42WK(300, 様式22HF42WK.GetLength(1)) : mWKGYO = 様式22HF42WK.GetLength(1) - 1
                End If

                ' Only some file fields are kept. Fields 1 and 2 go to slots 1 and 2. Fields 14 to
                ' 16 and 20 to 32 go to slots 4, 13, 22, then 58 to 121 in steps of 7, then 198,
                ' 205 and 212. The blocks starting at 47, 80 and 113, each 33 fields further on,
                ' fill those same slots plus 1, 2 and 3. Fields 145 to 147 and 151 to 163 go to
                ' slots 240 to 242, 246 to 255 and 266 to 268.
                Do While .EndOfData = False

                    Dim mCURRENT() As String = .ReadFields
                    Dim mWORK() As String = Nothing
                    ' Only entries 0 to 499 are filled: fields past 499 are dropped and missing
                    ' fields become empty strings, so a short record never causes an index error
                    ' when mapped.
                    ReDim mWORK(500)
                    For I As Integer = 0 To 499
                        If I <= mCURRENT.Length - 1 Then
                            ' Commas, single quotes and semicolons are removed from every field,
                            ' so 1,234 is stored as 1234.
                            mWORK(I) = mCURRENT(I).Replace(",", "").Replace("'", "").Replace(";", "")
                        Else
                            mWORK(I) = ""
                        End If
                    Next I

                    ' mROW counts this file's records from 0 and the record goes to column mROW +
                    ' mWKGYO; for a new array mWKGYO is 0, so records land in columns 0, 1, 2 in
                    ' order.
                    mROW = mROW + 1
                    ' The first record reuses the column prepared before the loop, and each later
                    ' record adds one column first, so the array ends at the last record written.
                    ' All 301 slots of the column are then set to "", so slots not mapped hold ""
                    ' rather than Nothing.
                    If mROW > 0 Then ReDim Preserve 様式22HF42WK(300, 様式22HF42WK.GetLength(1))

                    '制御データの初期化
                    For I As Integer = 0 To 様式22HF42WK.GetLength(0) - 1
                        様式22HF42WK(I, mROW + mWKGYO) = ""
                    Next

                    '--- データの格納＆初期化
                    '都道府県
                    様式22HF42WK(1, mROW + mWKGYO) = mWORK(1).TrimEnd.Replace("""", "")
                    '保険者番号
                    様式22HF42WK(2, mROW + mWKGYO) = mWORK(2).TrimEnd.Replace("""", "")

                    様式22HF42WK(4, mROW + mWKGYO) = mWORK(14).TrimEnd.Replace("""", "")
                    様式22HF42WK(13, mROW + mWKGYO) = mWORK(15).TrimEnd.Replace("""", "")
                    様式22HF42WK(22, mROW + mWKGYO) = mWORK(16).TrimEnd.Replace("""", "")
                    様式22HF42WK(58, mROW + mWKGYO) = mWORK(20).TrimEnd.Replace("""", "")
                    様式22HF42WK(65, mROW + mWKGYO) = mWORK(21).TrimEnd.Replace("""", "")
                    様式22HF42WK(72, mROW + mWKGYO) = mWORK(22).TrimEnd.Replace("""", "")
                    様式22HF42WK(79, mROW + mWKGYO) = mWORK(23).TrimEnd.Replace("""", "")
                    様式22HF42WK(86, mROW + mWKGYO) = mWORK(24).TrimEnd.Replace("""", "")
                    様式22HF42WK(93, mROW + mWKGYO) = mWORK(25).TrimEnd.Replace("""", "")
                    様式22HF42WK(100, mROW + mWKGYO) = mWORK(26).TrimEnd.Replace("""", "")
                    様式22HF42WK(107, mROW + mWKGYO) = mWORK(27).TrimEnd.Replace("""", "")
                    様式22HF42WK(114, mROW + mWKGYO) = mWORK(28).TrimEnd.Replace("""", "")
                    様式22HF42WK(121, mROW + mWKGYO) = mWORK(29).TrimEnd.Replace("""", "")
                    様式22HF42WK(198, mROW + mWKGYO) = mWORK(30).TrimEnd.Replace("""", "")
                    様式22HF42WK(205, mROW + mWKGYO) = mWORK(31).TrimEnd.Replace("""", "")
                    様式22HF42WK(212, mROW + mWKGYO) = mWORK(32).TrimEnd.Replace("""", "")

                    様式22HF42WK(5, mROW + mWKGYO) = mWORK(47).TrimEnd.Replace("""", "")
                    様式22HF42WK(14, mROW + mWKGYO) = mWORK(48).TrimEnd.Replace("""", "")
                    様式22HF42WK(23, mROW + mWKGYO) = mWORK(49).TrimEnd.Replace("""", "")
                    様式22HF42WK(59, mROW + mWKGYO) = mWORK(53).TrimEnd.Replace("""", "")
                    様式22HF42WK(66, mROW + mWKGYO) = mWORK(54).TrimEnd.Replace("""", "")
                    様式22HF42WK(73, mROW + mWKGYO) = mWORK(55).TrimEnd.Replace("""", "")
                    様式22HF42WK(80, mROW + mWKGYO) = mWORK(56).TrimEnd.Replace("""", "")
                    様式22HF42WK(87, mROW + mWKGYO) = mWORK(57).TrimEnd.Replace("""", "")
                    様式22HF42WK(94, mROW + mWKGYO) = mWORK(58).TrimEnd.Replace("""", "")
                    様式22HF42WK(101, mROW + mWKGYO) = mWORK(59).TrimEnd.Replace("""", "")
                    様式22HF42WK(108, mROW + mWKGYO) = mWORK(60).TrimEnd.Replace("""", "")
                    様式22HF42WK(115, mROW + mWKGYO) = mWORK(61).TrimEnd.Replace("""", "")
                    様式22HF42WK(122, mROW + mWKGYO) = mWORK(62).TrimEnd.Replace("""", "")
                    様式22HF42WK(199, mROW + mWKGYO) = mWORK(63).TrimEnd.Replace("""", "")
                    様式22HF42WK(206, mROW + mWKGYO) = mWORK(64).TrimEnd.Replace("""", "")
                    様式22HF42WK(213, mROW + mWKGYO) = mWORK(65).TrimEnd.Replace("""", "")

                    様式22HF42WK(6, mROW + mWKGYO) = mWORK(80).TrimEnd.Replace("""", "")
                    様式22HF42WK(15, mROW + mWKGYO) = mWORK(81).TrimEnd.Replace("""", "")
                    様式22HF42WK(24, mROW + mWKGYO) = mWORK(82).TrimEnd.Replace("""", "")
                    様式22HF42WK(60, mROW + mWKGYO) = mWORK(86).TrimEnd.Replace("""", "")
                    様式22HF42WK(67, mROW + mWKGYO) = mWORK(87).TrimEnd.Replace("""", "")
                    様式22HF42WK(74, mROW + mWKGYO) = mWORK(88).TrimEnd.Replace("""", "")
                    様式22HF42WK(81, mROW + mWKGYO) = mWORK(89).TrimEnd.Replace("""", "")
                    様式22HF42WK(88, mROW + mWKGYO) = mWORK(90).TrimEnd.Replace("""", "")
                    様式22HF42WK(95, mROW + mWKGYO) = mWORK(91).TrimEnd.Replace("""", "")
                    様式22HF42WK(102, mROW + mWKGYO) = mWORK(92).TrimEnd.Replace("""", "")
                    様式22HF42WK(109, mROW + mWKGYO) = mWORK(93).TrimEnd.Replace("""", "")
                    様式22HF42WK(116, mROW + mWKGYO) = mWORK(94).TrimEnd.Replace("""", "")
                    様式22HF42WK(123, mROW + mWKGYO) = mWORK(95).TrimEnd.Replace("""", "")
                    様式22HF42WK(200, mROW + mWKGYO) = mWORK(96).TrimEnd.Replace("""", "")
                    様式22HF42WK(207, mROW + mWKGYO) = mWORK(97).TrimEnd.Replace("""", "")
                    様式22HF42WK(214, mROW + mWKGYO) = mWORK(98).TrimEnd.Replace("""", "")

                    様式22HF42WK(7, mROW + mWKGYO) = mWORK(113).TrimEnd.Replace("""", "")
                    様式22HF42WK(16, mROW + mWKGYO) = mWORK(114).TrimEnd.Replace("""", "")
                    様式22HF42WK(25, mROW + mWKGYO) = mWORK(115).TrimEnd.Replace("""", "")
                    様式22HF42WK(61, mROW + mWKGYO) = mWORK(119).TrimEnd.Replace("""", "")
                    様式22HF42WK(68, mROW + mWKGYO) = mWORK(120).TrimEnd.Replace("""", "")
                    様式22HF42WK(75, mROW + mWKGYO) = mWORK(121).TrimEnd.Replace("""", "")
                    様式22HF42WK(82, mROW + mWKGYO) = mWORK(122).TrimEnd.Replace("""", "")
                    様式22HF42WK(89, mROW + mWKGYO) = mWORK(123).TrimEnd.Replace("""", "")
                    様式22HF42WK(96, mROW + mWKGYO) = mWORK(124).TrimEnd.Replace("""", "")
                    様式22HF42WK(103, mROW + mWKGYO) = mWORK(125).TrimEnd.Replace("""", "")
                    様式22HF42WK(110, mROW + mWKGYO) = mWORK(126).TrimEnd.Replace("""", "")
                    様式22HF42WK(117, mROW + mWKGYO) = mWORK(127).TrimEnd.Replace("""", "")
                    様式22HF42WK(124, mROW + mWKGYO) = mWORK(128).TrimEnd.Replace("""", "")
                    様式22HF42WK(201, mROW + mWKGYO) = mWORK(129).TrimEnd.Replace("""", "")
                    様式22HF42WK(208, mROW + mWKGYO) = mWORK(130).TrimEnd.Replace("""", "")
                    様式22HF42WK(215, mROW + mWKGYO) = mWORK(131).TrimEnd.Replace("""", "")

                    様式22HF42WK(240, mROW + mWKGYO) = mWORK(145).TrimEnd.Replace("""", "")
                    様式22HF42WK(241, mROW + mWKGYO) = mWORK(146).TrimEnd.Replace("""", "")
                    様式22HF42WK(242, mROW + mWKGYO) = mWORK(147).TrimEnd.Replace("""", "")
                    様式22HF42WK(246, mROW + mWKGYO) = mWORK(151).TrimEnd.Replace("""", "")
                    様式22HF42WK(247, mROW + mWKGYO) = mWORK(152).TrimEnd.Replace("""", "")
                    様式22HF42WK(248, mROW + mWKGYO) = mWORK(153).TrimEnd.Replace("""", "")
                    様式22HF42WK(249, mROW + mWKGYO) = mWORK(154).TrimEnd.Replace("""", "")
                    様式22HF42WK(250, mROW + mWKGYO) = mWORK(155).TrimEnd.Replace("""", "")
                    様式22HF42WK(251, mROW + mWKGYO) = mWORK(156).TrimEnd.Replace("""", "")
                    様式22HF42WK(252, mROW + mWKGYO) = mWORK(157).TrimEnd.Replace("""", "")
                    様式22HF42WK(253, mROW + mWKGYO) = mWORK(158).TrimEnd.Replace("""", "")
                    様式22HF42WK(254, mROW + mWKGYO) = mWORK(159).TrimEnd.Replace("""", "")
                    様式22HF42WK(255, mROW + mWKGYO) = mWORK(160).TrimEnd.Replace("""", "")
                    様式22HF42WK(266, mROW + mWKGYO) = mWORK(161).TrimEnd.Replace("""", "")
                    様式22HF42WK(267, mROW + mWKGYO) = mWORK(162).TrimEnd.Replace("""", "")
                    様式22HF42WK(268, mROW + mWKGYO) = mWORK(163).TrimEnd.Replace("""", "")
                Loop
            End With
            ' With no records, the column added before the loop is removed again and held rows are
            ' unchanged; for an array created here mWKGYO is 0, the upper bound becomes -1 and the
            ' array is left with no records rather than Nothing.
            If mROW < 0 Then ReDim Preserve 様式22HF42WK(300, mWKGYO - 1)
            mReadTxt.Close()

            If mROW >= 0 Then 基022F42国WKIN = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基022F42国WKIN " & ex.Message, ex)
        Finally
            ' Closes the parser on every exit path, including read errors.
            If mReadTxt IsNot Nothing Then mReadTxt.Close()
        End Try
exitr:

    End Function

    ''' <summary>
    ''' Writes gDIV into slot 3 of each record whose slot 3 is empty and returns True. Records from
    ''' earlier loads already hold their value, so only rows added since the last call are tagged;
    ''' an empty gDIV leaves them empty. A Nothing array makes GetLength throw, which is rethrown
    ''' with the method name.
    ''' </summary>
    Public Function 基022F42国WK_DIV(ByVal gDIV As String) As Boolean
        基022F42国WK_DIV = False
        Try
            For I As Integer = 0 To 様式22HF42WK.GetLength(1) - 1
                ' VB's = treats Nothing as equal to "", so a slot never set is filled as well.
                If 様式22HF42WK(3, I) = "" Then 様式22HF42WK(3, I) = gDIV
            Next
            基022F42国WK_DIV = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基022F42国WK_DIV " & ex.Message, ex)
        End Try

    End Function

End Class
