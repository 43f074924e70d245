' Moves one kind of form data between CSV files, two-dimensional work arrays and the 様式21HF3N
' table. Both work arrays hold one record per column of their second dimension, and the first
' index picks the field. 基021F42国WKIN appends the lines of a Shift-JIS CSV file to 様式21HF42WK.
' 基021F42国WK_DIV then stamps field 3 of every record still blank, so stamping after each load
' gives that load's records their own tag. 基021F3続国入 walks 様式21HF3WK and writes the figures of
' records that pass a CONTL lookup into 様式21HF3N, one UPDATE per record.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False when the work array was never built; otherwise it returns True after the pass,
    ''' even when no record qualified. A record qualifies when ワーク参照2 gives 1 for its year, TCD and
    ''' HCD, and its field 3 equals 2. Fields 1 and 2 serve both as lookup keys and as the 都道府県番号
    ''' and 保険者番号 of the row to update, so a record with no matching row changes nothing.
    ''' </summary>
    Function 基021F3続国入(pﾈﾝﾄﾞ As String) As Boolean
        Try

            ' A Nothing array yields False, which is distinct from the True returned after a pass
            ' that updated no rows.
            If 様式21HF3WK Is Nothing Then
                基021F3続国入 = False
                Exit Function
            End If

            Dim SQL As String = ""
            ' Records are columns, so the loop runs over the second dimension. It ends at the
            ' first column whose field 0 is Nothing or field 1 is blank, so filled columns after
            ' such a gap are never visited.
            For i = 0 To 様式21HF3WK.GetLength(1) - 1
                If 様式21HF3WK(0, i) Is Nothing Then Exit For
                If 様式21HF3WK(1, i) = "" Then Exit For
                Dim getServiceKind = 様式21HF3WK(0, i)
                ' The year is parsed as a date and reformatted to eight digits (year, month, day)
                ' for the NENDO filter. A value Date.Parse cannot read therefore throws and ends
                ' the whole run through the Catch below. Val turns the keys into numbers: Val("
                ' 13") is 13, and a blank key becomes 0.
                Dim setServiceKind = ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF3WK(1, i)) & " AND HCD=" & Val(様式21HF3WK(2, i)), 0)
                ' Both tests must hold. Under Option Strict Off, field 3 is converted implicitly
                ' for the comparison with 2, so a stored "2" matches.
                If setServiceKind = 1 And 様式21HF3WK(3, i) = 2 Then

                    Dim HEAD As String = ""
                    ' FLD is empty for the first SET item and "," afterwards, so items are
                    ' separated by commas and none follows SET directly.
                    Dim FLD As String = ""

                    '心身喪失
                    SQL = ""
                    SQL = SQL & "UPDATE 様式21HF3N"
                    SQL = SQL & "   SET "
                    ' Fields 4 to 12 go into text columns H01001 to H01009. Each value is quoted
                    ' with every apostrophe doubled, so ab'c is written as 'ab''c'.
                    SQL = SQL & FLD & "H01001 = '" & Replace(様式21HF3WK(4, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01002 = '" & Replace(様式21HF3WK(5, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01003 = '" & Replace(様式21HF3WK(6, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01004 = '" & Replace(様式21HF3WK(7, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01005 = '" & Replace(様式21HF3WK(8, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01006 = '" & Replace(様式21HF3WK(9, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01007 = '" & Replace(様式21HF3WK(10, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01008 = '" & Replace(様式21HF3WK(11, i), "'", "''") & "'"
                    FLD = ","
                    SQL = SQL & FLD & "H01009 = '" & Replace(様式21HF3WK(12, i), "'", "''") & "'"
                    FLD = ","
                    ' From here every column is numeric and takes Val of its field. A blank field
                    ' writes 0, and Val("1,200") writes 1, because Val stops at the first
                    ' character that cannot continue a number.
                    SQL = SQL & FLD & "H07101 = " & Val(様式21HF3WK(13, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07102 = " & Val(様式21HF3WK(14, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07103 = " & Val(様式21HF3WK(15, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07104 = " & Val(様式21HF3WK(16, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07105 = " & Val(様式21HF3WK(17, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07106 = " & Val(様式21HF3WK(18, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07107 = " & Val(様式21HF3WK(19, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07108 = " & Val(様式21HF3WK(20, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07109 = " & Val(様式21HF3WK(21, i))
                    FLD = ","
                    ' Fields 22 to 75 are not written. The numeric groups resume at field 76, nine
                    ' fields per group, filling H078, H079, H080 and H081 through field 111.
                    SQL = SQL & FLD & "H07801 = " & Val(様式21HF3WK(76, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07802 = " & Val(様式21HF3WK(77, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07803 = " & Val(様式21HF3WK(78, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07804 = " & Val(様式21HF3WK(79, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07805 = " & Val(様式21HF3WK(80, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07806 = " & Val(様式21HF3WK(81, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07807 = " & Val(様式21HF3WK(82, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07808 = " & Val(様式21HF3WK(83, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07809 = " & Val(様式21HF3WK(84, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07901 = " & Val(様式21HF3WK(85, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07902 = " & Val(様式21HF3WK(86, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07903 = " & Val(様式21HF3WK(87, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07904 = " & Val(様式21HF3WK(88, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07905 = " & Val(様式21HF3WK(89, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07906 = " & Val(様式21HF3WK(90, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07907 = " & Val(様式21HF3WK(91, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07908 = " & Val(様式21HF3WK(92, i))
                    FLD = ","
                    SQL = SQL & FLD & "H07909 = " & Val(様式21HF3WK(93, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08001 = " & Val(様式21HF3WK(94, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08002 = " & Val(様式21HF3WK(95, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08003 = " & Val(様式21HF3WK(96, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08004 = " & Val(様式21HF3WK(97, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08005 = " & Val(様式21HF3WK(98, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08006 = " & Val(様式21HF3WK(99, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08007 = " & Val(様式21HF3WK(100, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08008 = " & Val(様式21HF3WK(101, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08009 = " & Val(様式21HF3WK(102, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08101 = " & Val(様式21HF3WK(103, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08102 = " & Val(様式21HF3WK(104, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08103 = " & Val(様式21HF3WK(105, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08104 = " & Val(様式21HF3WK(106, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08105 = " & Val(様式21HF3WK(107, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08106 = " & Val(様式21HF3WK(108, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08107 = " & Val(様式21HF3WK(109, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08108 = " & Val(様式21HF3WK(110, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08109 = " & Val(様式21HF3WK(111, i))
                    FLD = ","
                    ' Fields 112 to 165 are skipped as well. Fields 166 to 192 fill groups H088,
                    ' H089 and H090 in the same nine-per-group order.
                    SQL = SQL & FLD & "H08801 = " & Val(様式21HF3WK(166, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08802 = " & Val(様式21HF3WK(167, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08803 = " & Val(様式21HF3WK(168, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08804 = " & Val(様式21HF3WK(169, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08805 = " & Val(様式21HF3WK(170, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08806 = " & Val(様式21HF3WK(171, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08807 = " & Val(様式21HF3WK(172, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08808 = " & Val(様式21HF3WK(173, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08809 = " & Val(様式21HF3WK(174, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08901 = " & Val(様式21HF3WK(175, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08902 = " & Val(様式21HF3WK(176, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08903 = " & Val(様式21HF3WK(177, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08904 = " & Val(様式21HF3WK(178, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08905 = " & Val(様式21HF3WK(179, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08906 = " & Val(様式21HF3WK(180, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08907 = " & Val(様式21HF3WK(181, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08908 = " & Val(様式21HF3WK(182, i))
                    FLD = ","
                    SQL = SQL & FLD & "H08909 = " & Val(様式21HF3WK(183, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09001 = " & Val(様式21HF3WK(184, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09002 = " & Val(様式21HF3WK(185, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09003 = " & Val(様式21HF3WK(186, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09004 = " & Val(様式21HF3WK(187, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09005 = " & Val(様式21HF3WK(188, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09006 = " & Val(様式21HF3WK(189, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09007 = " & Val(様式21HF3WK(190, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09008 = " & Val(様式21HF3WK(191, i))
                    FLD = ","
                    SQL = SQL & FLD & "H09009 = " & Val(様式21HF3WK(192, i))
                    FLD = ","
                    SQL = SQL & " WHERE "
                    ' Unlike the NENDO filter above, 年度 is compared with pﾈﾝﾄﾞ exactly as passed,
                    ' with only apostrophes doubled. This match therefore depends on the caller's
                    ' text, not on the eight-digit form.
                    SQL = SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式21HF3WK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式21HF3WK(2, i))
                    ' Each qualifying record's statement is sent as soon as it is built, before
                    ' the next record is examined.
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next

            基021F3続国入 = True
        Catch ex As Exception
            ' Any failure, including an unreadable year or a database error, stops the loop at
            ' that record. It is rethrown with the method name prefixed and the original kept as
            ' the inner exception.
            Throw New Exception("基021F3続国入 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Appends every line of the CSV file as new records of 様式21HF42WK and keeps the records
    ''' already there; no line is skipped as a header. Returns False when the file is missing or
    ''' empty, True otherwise.
    ''' </summary>
    Function 基021F42国WKIN(gFILE As String) As Boolean
        Dim parser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False before the parser is created and leaves the array
            ' untouched.
            If File.Exists(gFILE) = False Then
                基021F42国WKIN = False
                Exit Function
            End If

            ' リード is the number of lines read minus one, so it is -1 until the first line arrives.
            ' RECCOU is the column of the first new record, and each line is stored in column リード
            ' + RECCOU.
            Dim リード As Integer = -1
            Dim RECCOU As Integer = 0

            '　CSVファイルの文字コードsJIS


            Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            ' Code page 932 is Shift-JIS. Fields are split on commas, and by TextFieldParser's
            ' default a quoted field may itself contain commas.
            parser = New Microsoft.VisualBasic.FileIO.TextFieldParser( _
                gFILE, sjisEnc)

            parser.TextFieldType =
                Microsoft.VisualBasic.FileIO.FieldType.Delimited
            parser.SetDelimiters(",") 'カンマ区切りのcsv指定

            ' A fresh array gets 301 fields in a single slot at column 0. An existing array gains
            ' one column: with three records in columns 0 to 2, the new bound is 3 and RECCOU
            ' becomes 3. ReDim Preserve can change only the last dimension, which is why records
            ' grow along it.
            If 様式21HF42WK Is Nothing Then
                ReDim 様式21HF42WK(300, 0)
                RECCOU = 0
            Else
                ReDim Preserve 様式21HF42WK(300, 様式21HF42WK.GetLength(1))
                RECCOU = 様式21HF42WK.GetLength(1) - 1
            End If
            Dim BUFF() As String
            Do Until parser.EndOfData
                BUFF = parser.ReadFields()
                ' Below, CSV fields 14 to 32 go to fields 4, 13, 22, 58, 65 and onward up to 212.
                ' The next three bands start at CSV fields 47, 80 and 113, 33 columns apart, and
                ' each lands one field later: CSV 47 goes to 5 and CSV 113 to 7. CSV 145 to 163
                ' fill 240 to 242, 246 to 255 and 266 to 268. CSV fields 17 to 19 and 148 to 150
                ' are not used. Copied values lose trailing spaces and double quotes.
                Dim line() As String = Nothing

                ' line is padded to 500 entries so the fixed indexes below never run past a short
                ' row; missing fields become blank. Commas, apostrophes and semicolons are
                ' stripped from each field, so a quoted "1,200" is stored as 1200.
                ReDim line(500)
                For i = 0 To 499
                    If BUFF.Length - 1 >= i Then
                        line(i) = BUFF(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        line(i) = ""
                    End If
                Next
                リード += 1
                ' The first line fills the slot prepared before the loop; each later line adds one
                ' column before it is stored.
                If リード > 0 Then
                    ReDim Preserve 様式21HF42WK(300, 様式21HF42WK.GetLength(1))
                End If
                ' Every field of the new record starts blank. Fields the mapping skips, including
                ' fields 0 and 3, therefore hold "" rather than Nothing, and 基021F42国WK_DIV relies
                ' on field 3 being blank to stamp it.
                For j As Integer = 0 To 様式21HF42WK.GetLength(0) - 1
                    様式21HF42WK(j, リード + RECCOU) = ""
                Next

                様式21HF42WK(1, リード + RECCOU) = line(1).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(2, リード + RECCOU) = line(2).TrimEnd(" ").Replace("""", "")
                '首都圏
                様式21HF42WK(4, リード + RECCOU) = line(14).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(13, リード + RECCOU) = line(15).TrimEnd(" ").Replace("""", "")
                '関西圏
                様式21HF42WK(22, リード + RECCOU) = line(16).TrimEnd(" ").Replace("""", "")
                '中京圏
                様式21HF42WK(58, リード + RECCOU) = line(20).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(65, リード + RECCOU) = line(21).TrimEnd(" ").Replace("""", "")
                '東北圏
                様式21HF42WK(72, リード + RECCOU) = line(22).TrimEnd(" ").Replace("""", "")
                '東海圏
                様式21HF42WK(79, リード + RECCOU) = line(23).TrimEnd(" ").Replace("""", "")
                '九州圏
                様式21HF42WK(86, リード + RECCOU) = line(24).TrimEnd(" ").Replace("""", "")
                '北海道
                様式21HF42WK(93, リード + RECCOU) = line(25).TrimEnd(" ").Replace("""", "")
                '北陸信越
                様式21HF42WK(100, リード + RECCOU) = line(26).TrimEnd(" ").Replace("""", "")
                '中国四国
                様式21HF42WK(107, リード + RECCOU) = line(27).TrimEnd(" ").Replace("""", "")
                '山梨長野
                様式21HF42WK(114, リード + RECCOU) = line(28).TrimEnd(" ").Replace("""", "")
                '群馬静岡
                様式21HF42WK(121, リード + RECCOU) = line(29).TrimEnd(" ").Replace("""", "")
                '沖縄
                様式21HF42WK(198, リード + RECCOU) = line(30).TrimEnd(" ").Replace("""", "")
                '奈良
                様式21HF42WK(205, リード + RECCOU) = line(31).TrimEnd(" ").Replace("""", "")
                '岐阜
                様式21HF42WK(212, リード + RECCOU) = line(32).TrimEnd(" ").Replace("""", "")
                '首都圏
                様式21HF42WK(5, リード + RECCOU) = line(47).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(14, リード + RECCOU) = line(48).TrimEnd(" ").Replace("""", "")
                '関西圏
                様式21HF42WK(23, リード + RECCOU) = line(49).TrimEnd(" ").Replace("""", "")
                '中京圏
                様式21HF42WK(59, リード + RECCOU) = line(53).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(66, リード + RECCOU) = line(54).TrimEnd(" ").Replace("""", "")
                '東北圏
                様式21HF42WK(73, リード + RECCOU) = line(55).TrimEnd(" ").Replace("""", "")
                '東海圏
                様式21HF42WK(80, リード + RECCOU) = line(56).TrimEnd(" ").Replace("""", "")
                '九州圏
                様式21HF42WK(87, リード + RECCOU) = line(57).TrimEnd(" ").Replace("""", "")
                '北海道
                様式21HF42WK(94, リード + RECCOU) = line(58).TrimEnd(" ").Replace("""", "")
                '北陸信越
                様式21HF42WK(101, リード + RECCOU) = line(59).TrimEnd(" ").Replace("""", "")
                '中国四国
                様式21HF42WK(108, リード + RECCOU) = line(60).TrimEnd(" ").Replace("""", "")
                '山梨長野
                様式21HF42WK(115, リード + RECCOU) = line(61).TrimEnd(" ").Replace("""", "")
                '群馬静岡
                様式21HF42WK(122, リード + RECCOU) = line(62).TrimEnd(" ").Replace("""", "")
                '沖縄
                様式21HF42WK(199, リード + RECCOU) = line(63).TrimEnd(" ").Replace("""", "")
                '奈良
                様式21HF42WK(206, リード + RECCOU) = line(64).TrimEnd(" ").Replace("""", "")
                '岐阜
                様式21HF42WK(213, リード + RECCOU) = line(65).TrimEnd(" ").Replace("""", "")
                '首都圏
                様式21HF42WK(6, リード + RECCOU) = line(80).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(15, リード + RECCOU) = line(81).TrimEnd(" ").Replace("""", "")
                '関西圏
                様式21HF42WK(24, リード + RECCOU) = line(82).TrimEnd(" ").Replace("""", "")
                '中京圏
                様式21HF42WK(60, リード + RECCOU) = line(86).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(67, リード + RECCOU) = line(87).TrimEnd(" ").Replace("""", "")
                '東北圏
                様式21HF42WK(74, リード + RECCOU) = line(88).TrimEnd(" ").Replace("""", "")
                '東海圏
                様式21HF42WK(81, リード + RECCOU) = line(89).TrimEnd(" ").Replace("""", "")
                '九州圏
                様式21HF42WK(88, リード + RECCOU) = line(90).TrimEnd(" ").Replace("""", "")
                '北海道
                様式21HF42WK(95, リード + RECCOU) = line(91).TrimEnd(" ").Replace("""", "")
                '北陸信越
                様式21HF42WK(102, リード + RECCOU) = line(92).TrimEnd(" ").Replace("""", "")
                '中国四国
                様式21HF42WK(109, リード + RECCOU) = line(93).TrimEnd(" ").Replace("""", "")
                '山梨長野
                様式21HF42WK(116, リード + RECCOU) = line(94).TrimEnd(" ").Replace("""", "")
                '群馬静岡
                様式21HF42WK(123, リード + RECCOU) = line(95).TrimEnd(" ").Replace("""", "")
                '沖縄
                様式21HF42WK(200, リード + RECCOU) = line(96).TrimEnd(" ").Replace("""", "")
                '奈良
                様式21HF42WK(207, リード + RECCOU) = line(97).TrimEnd(" ").Replace("""", "")
                '岐阜
                様式21HF42WK(214, リード + RECCOU) = line(98).TrimEnd(" ").Replace("""", "")
                '首都圏
                様式21HF42WK(7, リード + RECCOU) = line(113).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(16, リード + RECCOU) = line(114).TrimEnd(" ").Replace("""", "")
                '関西圏
                様式21HF42WK(25, リード + RECCOU) = line(115).TrimEnd(" ").Replace("""", "")
                '中京圏
                様式21HF42WK(61, リード + RECCOU) = line(119).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(68, リード + RECCOU) = line(120).TrimEnd(" ").Replace("""", "")
                '東北圏
                様式21HF42WK(75, リード + RECCOU) = line(121).TrimEnd(" ").Replace("""", "")
                '東海圏
                様式21HF42WK(82, リード + RECCOU) = line(122).TrimEnd(" ").Replace("""", "")
                '九州圏
                様式21HF42WK(89, リード + RECCOU) = line(123).TrimEnd(" ").Replace("""", "")
                '北海道
                様式21HF42WK(96, リード + RECCOU) = line(124).TrimEnd(" ").Replace("""", "")
                '北陸信越
                様式21HF42WK(103, リード + RECCOU) = line(125).TrimEnd(" ").Replace("""", "")
                '中国四国
                様式21HF42WK(110, リード + RECCOU) = line(126).TrimEnd(" ").Replace("""", "")
                '山梨長野
                様式21HF42WK(117, リード + RECCOU) = line(127).TrimEnd(" ").Replace("""", "")
                '群馬静岡
                様式21HF42WK(124, リード + RECCOU) = line(128).TrimEnd(" ").Replace("""", "")
                '沖縄
                様式21HF42WK(201, リード + RECCOU) = line(129).TrimEnd(" ").Replace("""", "")
                '奈良
                様式21HF42WK(208, リード + RECCOU) = line(130).TrimEnd(" ").Replace("""", "")
                '岐阜
                様式21HF42WK(215, リード + RECCOU) = line(131).TrimEnd(" ").Replace("""", "")

                '処遇改善額実績
                様式21HF42WK(240, リード + RECCOU) = line(145).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(241, リード + RECCOU) = line(146).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(242, リード + RECCOU) = line(147).TrimEnd(" ").Replace("""", "")

                '平均給与額
                様式21HF42WK(246, リード + RECCOU) = line(151).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(247, リード + RECCOU) = line(152).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(248, リード + RECCOU) = line(153).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(249, リード + RECCOU) = line(154).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(250, リード + RECCOU) = line(155).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(251, リード + RECCOU) = line(156).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(252, リード + RECCOU) = line(157).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(253, リード + RECCOU) = line(158).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(254, リード + RECCOU) = line(159).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(255, リード + RECCOU) = line(160).TrimEnd(" ").Replace("""", "")
                '延べ勤務時間
                様式21HF42WK(266, リード + RECCOU) = line(161).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(267, リード + RECCOU) = line(162).TrimEnd(" ").Replace("""", "")
                様式21HF42WK(268, リード + RECCOU) = line(163).TrimEnd(" ").Replace("""", "")


            Loop
            ' When no line was read, the unused slot is removed. If the array had just been
            ' created, RECCOU is 0 and the new bound is -1, which leaves an array with no records
            ' rather than Nothing.
            If リード < 0 Then ReDim Preserve 様式21HF42WK(300, RECCOU - 1)
            parser.Close()

            ' Returns True only when at least one line was read. An empty file gives back the
            ' record slot added above and returns False.
            If リード >= 0 Then
                基021F42国WKIN = True
            End If
        Catch ex As Exception
            ' A failure part-way through keeps the records already read in the array, and the slot
            ' prepared for the failing line may stay blank. The error is rethrown with the method
            ' name prefixed.
            Throw New Exception("基021F42国WKIN " & ex.Message, ex)
        Finally
            ' Finally closes the parser even when reading throws. On the normal path it has
            ' already been closed above.
            If parser IsNot Nothing Then parser.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes gDIV into field 3 of each record whose field 3 is blank, then returns True. Because
    ''' 基021F42国WKIN leaves field 3 blank on new records, calling this after each load tags only
    ''' that load's records. Loading two files before calling it gives both files' records the same
    ''' tag.
    ''' </summary>
    Function 基021F42国WK_DIV(gDIV As String) As Boolean

        Try

            ' Every column is visited, not just those up to the first blank one. If the array is
            ' Nothing, GetLength throws, and the error surfaces through the Catch below rather
            ' than as False.
            For Rx = 0 To 様式21HF42WK.GetLength(1) - 1
                If 様式21HF42WK(3, Rx) = "" Then
                    様式21HF42WK(3, Rx) = gDIV
                End If
            Next Rx
            基021F42国WK_DIV = True
        Catch ex As Exception
            Throw New Exception("基021F42国WK_DIV " & ex.Message, ex)

        End Try
    End Function


End Class
