' Loads a comma-separated Shift_JIS file into the shared array 様式23H0WK, then writes those values
' into the 様式23H0 table with UPDATE statements. The array is two-dimensional: the first index is a
' field slot from 0 to 300, and the second is one record per file line. 基023国WKIN appends records
' to whatever the array already holds, so repeated imports build up in it. 基023国入 reads only what
' is already in the array, walking records in order and stopping at the first one with an empty
' slot 1. That means the import must run before it. Each record is written only when the control
' lookup for that year, prefecture number and insurer number returns 1.
Option Strict Off
Option Explicit On

Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck


    '==============================================================================================================
    '
    '   Name    :   Function        "基023国WKIN(gFILE As String) As Boolean"
    '               内部関数スクリプト
    '   Param   :   gFILE           - ファイル名称格納
    '   Return  :   True            - 正常終了
    '               False           - エラー終了
    '   Comment :   小会用税公金ファイル取込処理
    '                                       2018/5/22   v3.0 H30診療分追加
    '==============================================================================================================
    Public Function 基023国WKIN(gFILE As String) As Boolean
        Dim parser As TextFieldParser = Nothing
        Dim RET As Boolean = False

        ' Starts at -1 so that the first record read brings it to 0. It also lets the final check
        ' tell an empty file (still -1) from one with records.
        Dim pcnt As Integer = -1

        ' Column offset where this call's records begin. It is 0 for a new array, or the old
        ' record count when appending, so earlier imports are not overwritten.
        Dim Cnt As Integer = 0

        Try
            ' A missing file returns False without an exception, the same result as an empty file.
            If Not System.IO.File.Exists(gFILE) Then
                RET = False
                Return RET
            End If

            ' Code page 932 is Shift_JIS (Windows-31J). The file is decoded with it so Japanese
            ' text fields read correctly.
            Dim sjis As Encoding = Encoding.GetEncoding(932)

            parser = New TextFieldParser(gFILE, sjis)

            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")

            ' When appending, the array grows by one column and Cnt points at that new column. For
            ' example, with 3 records already held (length 3), the array becomes length 4 and Cnt
            ' = 3. The first new record then lands in column 3.
            If 様式23H0WK Is Nothing Then
                ReDim 様式23H0WK(300, 0)
                Cnt = 0
            Else
                ReDim Preserve 様式23H0WK(300, 様式23H0WK.GetLength(1))
                Cnt = 様式23H0WK.GetLength(1) - 1
            End If

            Do Until parser.EndOfData

                ' Each line is split on commas. Quoted fields may still contain commas, which the
                ' next loop strips.
                Dim workS As String() = parser.ReadFields()
                Dim strAryData As String() = Nothing

                'カンマの除去
                ReDim strAryData(500)
                ' strAryData has 501 slots, but only 0 to 499 are filled. Short lines are padded
                ' with "", so the fixed field reads below never go out of range. Fields past index
                ' 499 are ignored.
                For ix = 0 To 499
                    If ix <= workS.Length - 1 Then
                        ' Removes commas, apostrophes and semicolons from each field. Every mapped
                        ' value then also has its trailing spaces and double quotes removed.
                        strAryData(ix) = workS(ix).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strAryData(ix) = ""
                    End If

                Next

                ' pcnt is the 0-based record number within this call. Its column in the array is
                ' pcnt + Cnt.
                pcnt = pcnt + 1

                ' The first record uses the column already prepared above. Each later record adds
                ' one more column, so the column count stays equal to the records held.
                If pcnt > 0 Then
                    ReDim Preserve 様式23H0WK(300, 様式23H0WK.GetLength(1))
                End If

                ' Blanks all 301 slots of the new column first, so slots this mapping never sets
                ' (0, 13, 23 to 32, and others) hold "" rather than Nothing. Below, file field 0
                ' is dropped, and fields 1 to 58 go to fixed slots. The offset is 1 for fields 1
                ' to 12, then fields jump: field 13 goes to slot 14 and field 22 to slot 33.
                ' Fields 43 to 45 go to slots 84, 87 and 90, out of order with fields 40 to 42
                ' (slots 88, 89, 91). Fields 53 to 55 go to slots 107, 110 and 113.
                For ix = 0 To 様式23H0WK.GetLength(0) - 1
                    様式23H0WK(ix, pcnt + Cnt) = ""
                Next

                様式23H0WK(1, pcnt + Cnt) = strAryData(1).TrimEnd().Replace("""", "")     '都道府県番号
                様式23H0WK(2, pcnt + Cnt) = strAryData(2).TrimEnd().Replace("""", "")     '保険者番号
                様式23H0WK(3, pcnt + Cnt) = strAryData(3).TrimEnd().Replace("""", "")
                様式23H0WK(4, pcnt + Cnt) = strAryData(4).TrimEnd().Replace("""", "")
                様式23H0WK(5, pcnt + Cnt) = strAryData(5).TrimEnd().Replace("""", "")
                様式23H0WK(6, pcnt + Cnt) = strAryData(6).TrimEnd().Replace("""", "")
                様式23H0WK(7, pcnt + Cnt) = strAryData(7).TrimEnd().Replace("""", "")
                様式23H0WK(8, pcnt + Cnt) = strAryData(8).TrimEnd().Replace("""", "")
                様式23H0WK(9, pcnt + Cnt) = strAryData(9).TrimEnd().Replace("""", "")
                様式23H0WK(10, pcnt + Cnt) = strAryData(10).TrimEnd().Replace("""", "")
                様式23H0WK(11, pcnt + Cnt) = strAryData(11).TrimEnd().Replace("""", "")
                様式23H0WK(12, pcnt + Cnt) = strAryData(12).TrimEnd().Replace("""", "")
                様式23H0WK(14, pcnt + Cnt) = strAryData(13).TrimEnd().Replace("""", "")
                様式23H0WK(15, pcnt + Cnt) = strAryData(14).TrimEnd().Replace("""", "")
                様式23H0WK(16, pcnt + Cnt) = strAryData(15).TrimEnd().Replace("""", "")
                様式23H0WK(17, pcnt + Cnt) = strAryData(16).TrimEnd().Replace("""", "")
                様式23H0WK(18, pcnt + Cnt) = strAryData(17).TrimEnd().Replace("""", "")
                様式23H0WK(19, pcnt + Cnt) = strAryData(18).TrimEnd().Replace("""", "")
                様式23H0WK(20, pcnt + Cnt) = strAryData(19).TrimEnd().Replace("""", "")
                様式23H0WK(21, pcnt + Cnt) = strAryData(20).TrimEnd().Replace("""", "")
                様式23H0WK(22, pcnt + Cnt) = strAryData(21).TrimEnd().Replace("""", "")
                様式23H0WK(33, pcnt + Cnt) = strAryData(22).TrimEnd().Replace("""", "")
                様式23H0WK(47, pcnt + Cnt) = strAryData(23).TrimEnd().Replace("""", "")
                様式23H0WK(48, pcnt + Cnt) = strAryData(24).TrimEnd().Replace("""", "")
                様式23H0WK(49, pcnt + Cnt) = strAryData(25).TrimEnd().Replace("""", "")
                様式23H0WK(50, pcnt + Cnt) = strAryData(26).TrimEnd().Replace("""", "")
                様式23H0WK(51, pcnt + Cnt) = strAryData(27).TrimEnd().Replace("""", "")
                様式23H0WK(62, pcnt + Cnt) = strAryData(28).TrimEnd().Replace("""", "")
                '2020/10/29_S
                様式23H0WK(69, pcnt + Cnt) = strAryData(29).TrimEnd().Replace("""", "")
                様式23H0WK(70, pcnt + Cnt) = strAryData(30).TrimEnd().Replace("""", "")
                様式23H0WK(71, pcnt + Cnt) = strAryData(31).TrimEnd().Replace("""", "")
                様式23H0WK(72, pcnt + Cnt) = strAryData(32).TrimEnd().Replace("""", "")
                '2020/10/29_E

                様式23H0WK(79, pcnt + Cnt) = strAryData(33).TrimEnd().Replace("""", "")
                様式23H0WK(80, pcnt + Cnt) = strAryData(34).TrimEnd().Replace("""", "")
                様式23H0WK(81, pcnt + Cnt) = strAryData(35).TrimEnd().Replace("""", "")
                様式23H0WK(82, pcnt + Cnt) = strAryData(36).TrimEnd().Replace("""", "")
                様式23H0WK(83, pcnt + Cnt) = strAryData(37).TrimEnd().Replace("""", "")
                '2020/07/16_S
                様式23H0WK(85, pcnt + Cnt) = strAryData(38).TrimEnd().Replace("""", "")
                様式23H0WK(86, pcnt + Cnt) = strAryData(39).TrimEnd().Replace("""", "")
                '2020/07/16_E
                '2020/10/01_S
                様式23H0WK(88, pcnt + Cnt) = strAryData(40).TrimEnd().Replace("""", "")
                様式23H0WK(89, pcnt + Cnt) = strAryData(41).TrimEnd().Replace("""", "")
                様式23H0WK(91, pcnt + Cnt) = strAryData(42).TrimEnd().Replace("""", "")

                様式23H0WK(84, pcnt + Cnt) = strAryData(43).TrimEnd().Replace("""", "")
                様式23H0WK(87, pcnt + Cnt) = strAryData(44).TrimEnd().Replace("""", "")
                様式23H0WK(90, pcnt + Cnt) = strAryData(45).TrimEnd().Replace("""", "")
                '2020/10/01_E
                様式23H0WK(105, pcnt + Cnt) = strAryData(46).TrimEnd().Replace("""", "")
                様式23H0WK(106, pcnt + Cnt) = strAryData(47).TrimEnd().Replace("""", "")

                様式23H0WK(108, pcnt + Cnt) = strAryData(48).TrimEnd().Replace("""", "")
                様式23H0WK(109, pcnt + Cnt) = strAryData(49).TrimEnd().Replace("""", "")

                様式23H0WK(111, pcnt + Cnt) = strAryData(50).TrimEnd().Replace("""", "")
                様式23H0WK(112, pcnt + Cnt) = strAryData(51).TrimEnd().Replace("""", "")

                様式23H0WK(114, pcnt + Cnt) = strAryData(52).TrimEnd().Replace("""", "")
                '2020/07/16_S
                様式23H0WK(107, pcnt + Cnt) = strAryData(53).TrimEnd().Replace("""", "")
                様式23H0WK(110, pcnt + Cnt) = strAryData(54).TrimEnd().Replace("""", "")
                様式23H0WK(113, pcnt + Cnt) = strAryData(55).TrimEnd().Replace("""", "")
                '2020/07/16_E
                様式23H0WK(125, pcnt + Cnt) = strAryData(56).TrimEnd().Replace("""", "")
                様式23H0WK(126, pcnt + Cnt) = strAryData(57).TrimEnd().Replace("""", "")
                様式23H0WK(127, pcnt + Cnt) = strAryData(58).TrimEnd().Replace("""", "")

            Loop

            parser.Close()

            ' Returns True only when at least one line was read. A file that exists but is empty
            ' returns False.
            If pcnt >= 0 Then
                RET = True
            End If

        Catch ex As Exception
            ' Any read or parse failure is rethrown with the method name prefixed, keeping the
            ' original as the inner exception.
            Throw New Exception("基023国WKIN " + ex.Message, ex)
        Finally
            ' Closes the parser on both normal and exception paths, including the early return for
            ' a missing file, where parser is still Nothing.
            If parser IsNot Nothing Then
                parser.Close()
            End If
        End Try

        Return RET

    End Function

    '==============================================================================================================
    '
    '   Name    :   Function        "基023国入(pﾈﾝﾄﾞ As String) As Boolean"
    '               内部関数スクリプト
    '   Param   :   pﾈﾝﾄﾞ           - 年度
    '   Return  :   True            - 正常終了
    '               False           - エラー終了
    '   Comment :   小会用税公金ファイル入力処理
    '                                       2018/5/22   v3.0 H30診療分追加
    '               2020/07/16          令和2年7月診療分対応    A85L-A86L-A87L
    '
    '               2020/10/01          令和2年10月診療分対応   A88L-A89L-A90L    A84L-A87L-A90L   A102L-A105L     A108L-109L - A111L-112L      A114L-A117L-A120L
    '==============================================================================================================
    Public Function 基023国入(pﾈﾝﾄﾞ As String) As Boolean
        Dim RET As Boolean = False

        Try


            ' Returns False when nothing has been loaded. 基023国WKIN must have filled the array
            ' first.
            If 様式23H0WK Is Nothing Then
                RET = False
                Return RET
            End If


            Dim fペア As String = ""
            Dim W入力条件 As String = ""
            Dim W年度 As String = ""

            ' Walks record columns in order, at most up to the array's column count.
            For i As Integer = 0 To 様式23H0WK.GetLength(1) - 1
                ' Processing ends at the first record whose prefecture slot is blank. Because the
                ' import sets slot 0 to "" rather than Nothing, imported records stop only on an
                ' empty slot 1. Records after a blank one are not written.
                If 様式23H0WK(0, i) Is Nothing OrElse 様式23H0WK(1, i) = "" Then Exit For

                W年度 = 様式23H0WK(0, i)

                ' The lookup uses pﾈﾝﾄﾞ parsed as a date and formatted yyyyMMdd, plus Val of slots
                ' 1 and 2. For example, "2020/04/01" gives NENDO='20200401'. A pﾈﾝﾄﾞ that does not
                ' parse as a date throws, and the catch below wraps the error. Records whose
                ' lookup does not return 1 are skipped silently.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23H0WK(1, i)) & " AND HCD=" & Val(様式23H0WK(2, i)), 0) = 1 Then

                    fペア = ""
                    fペア = ""
                    W入力条件 = ""

                    ' Every SET value passes through Val, so the statement holds only numbers. A
                    ' blank slot becomes 0, and text with a leading number keeps only that number
                    ' (Val("12abc") = 12).
                    W入力条件 = W入力条件 & "UPDATE 様式23H0"
                    ' fペア is "" for the first SET item and "," after it, so only the first
                    ' assignment has no leading comma.
                    W入力条件 = W入力条件 & "   SET " & fペア & "H011 = " & Val(様式23H0WK(3, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H012 = " & Val(様式23H0WK(4, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H013 = " & Val(様式23H0WK(5, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H014 = " & Val(様式23H0WK(6, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H015 = " & Val(様式23H0WK(7, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H016 = " & Val(様式23H0WK(8, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H017 = " & Val(様式23H0WK(9, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H018 = " & Val(様式23H0WK(10, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H019 = " & Val(様式23H0WK(11, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H020 = " & Val(様式23H0WK(12, i))
                    fペア = ","

                    ' Column numbers follow slot + 8 up to H041 (slot 14 gives H022, slot 33 gives
                    ' H041). From H056 on, they follow slot + 9 (slot 47 gives H056, slot 79 gives
                    ' H088).
                    W入力条件 = W入力条件 & fペア & "H022 = " & Val(様式23H0WK(14, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H041 = " & Val(様式23H0WK(33, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "H023 = " & Val(様式23H0WK(15, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H024 = " & Val(様式23H0WK(16, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H025 = " & Val(様式23H0WK(17, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H026 = " & Val(様式23H0WK(18, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H027 = " & Val(様式23H0WK(19, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H028 = " & Val(様式23H0WK(20, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H029 = " & Val(様式23H0WK(21, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H030 = " & Val(様式23H0WK(22, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "H056 = " & Val(様式23H0WK(47, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H057 = " & Val(様式23H0WK(48, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H058 = " & Val(様式23H0WK(49, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H059 = " & Val(様式23H0WK(50, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H060 = " & Val(様式23H0WK(51, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H071 = " & Val(様式23H0WK(62, i))
                    fペア = ","

                    '2020/10/29 S
                    W入力条件 = W入力条件 & fペア & "H078 = " & Val(様式23H0WK(69, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H079 = " & Val(様式23H0WK(70, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H080 = " & Val(様式23H0WK(71, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H081 = " & Val(様式23H0WK(72, i))
                    fペア = ","
                    '2020/10/29 E

                    W入力条件 = W入力条件 & fペア & "H088 = " & Val(様式23H0WK(79, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H089 = " & Val(様式23H0WK(80, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H090 = " & Val(様式23H0WK(81, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H091 = " & Val(様式23H0WK(82, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H092 = " & Val(様式23H0WK(83, i))
                    fペア = ","
                    '2020/07/16_S
                    W入力条件 = W入力条件 & fペア & "H093 = " & Val(様式23H0WK(84, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H094 = " & Val(様式23H0WK(85, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H095 = " & Val(様式23H0WK(86, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H096 = " & Val(様式23H0WK(87, i))
                    fペア = ","
                    '2020/07/16_E
                    W入力条件 = W入力条件 & fペア & "H097 = " & Val(様式23H0WK(88, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H098 = " & Val(様式23H0WK(89, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H099 = " & Val(様式23H0WK(90, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "H100 = " & Val(様式23H0WK(91, i))
                    fペア = ","

                    ' The A columns follow slot + 6 (slot 105 gives A111, slot 114 gives A120).
                    ' Slots 125 to 127 then fill the three 入力フラグ columns.
                    W入力条件 = W入力条件 & fペア & "A111 = " & Val(様式23H0WK(105, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "A112 = " & Val(様式23H0WK(106, i))
                    fペア = ","

                    '2020/07/16_S
                    W入力条件 = W入力条件 & fペア & "A113 = " & Val(様式23H0WK(107, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "A114 = " & Val(様式23H0WK(108, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "A115 = " & Val(様式23H0WK(109, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "A116 = " & Val(様式23H0WK(110, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "A117 = " & Val(様式23H0WK(111, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "A118 = " & Val(様式23H0WK(112, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "A119 = " & Val(様式23H0WK(113, i))
                    fペア = ","

                    W入力条件 = W入力条件 & fペア & "A120 = " & Val(様式23H0WK(114, i))
                    fペア = ","
                    '2020/07/16_E

                    W入力条件 = W入力条件 & fペア & "入力フラグ = " & Val(様式23H0WK(125, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "入力フラグ２ = " & Val(様式23H0WK(126, i))
                    fペア = ","
                    W入力条件 = W入力条件 & fペア & "入力フラグ３ = " & Val(様式23H0WK(127, i))
                    fペア = ","
                    ' The trailing "," left in fペア is never appended, so the SET list ends cleanly
                    ' before WHERE.
                    W入力条件 = W入力条件 & " WHERE "
                    ' Unlike the lookup, the year is matched as the raw pﾈﾝﾄﾞ text, not
                    ' reformatted, with any apostrophes doubled for the SQL literal.
                    W入力条件 = W入力条件 & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' Prefecture and insurer numbers are matched as Val of slots 1 and 2, the same
                    ' values used in the lookup condition.
                    W入力条件 = W入力条件 & " AND 都道府県番号 = " & Val(様式23H0WK(1, i))
                    W入力条件 = W入力条件 & " AND 保険者番号 = " & Val(様式23H0WK(2, i))

                    ' One UPDATE runs per matching record, and its row count does not affect the
                    ' result.
                    Dim W件数 As Integer = DBC.ExecuteSql5(W入力条件)
                End If
            Next i

            ' True means every record up to the first blank was visited, however many were
            ' actually updated.
            RET = True

        Catch ex As Exception
            ' Database, lookup and date-parse failures are rethrown with the method name prefixed,
            ' keeping the original as the inner exception.
            Throw New Exception("基023国入 " + ex.Message, ex)
        End Try

        Return (RET)
    End Function

End Class
