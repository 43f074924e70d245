Imports System.IO
Imports System.Text
Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads one Shift-JIS CSV file and appends each record to 様式24HF1WK as a new column of 301
    ''' slots. CSV fields 1 to 58 are scattered to fixed, non-sequential slots, and the first field
    ''' is never stored. Returns True only when the file gave at least one record.
    ''' </summary>
    Public Function 基025F1国WKIN(ByVal gFILE As String) As Boolean
        基025F1国WKIN = False
        Dim pr As FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False and leaves the shared table as it was.
            If System.IO.File.Exists(gFILE) = False Then
                Exit Function
            End If

            ' rCnt starts at -1, so the first record gets 0 and reuses the column added before the
            ' loop.
            Dim rCnt As Integer = -1
            ' col is the index of the first column this call writes, and every record lands at
            ' rCnt + col.
            Dim col As Integer = 0

            ' Code page 932 is Shift-JIS, so the file must be in that encoding or Japanese text
            ' comes out garbled.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            '基025F1国
            pr = New FileIO.TextFieldParser(gFILE, enc)

            pr.TextFieldType = FileIO.FieldType.Delimited
            pr.SetDelimiters(",")

            ' On the first load, one column is created to hold the first record.
            If 様式24HF1WK Is Nothing Then
                ReDim 様式24HF1WK(300, 0)
                col = 0
            Else
                'UBound関数で２次元配列の列要素数を取得し、
                '取得した値に１を加えた値をReDimの第２引数に設定します。
                '※列要素数を取得するため、第１引数に１を指定します。
                ReDim Preserve 様式24HF1WK(300, UBound(様式24HF1WK, 2) + 1)
                ' After the ReDim, UBound of the second dimension is the new column's index, which
                ' equals the old column count. For example, columns 0 to 2 become 0 to 3, and col
                ' becomes 3.
                col = UBound(様式24HF1WK, 2)
            End If

            While (pr.EndOfData = False)

                ' Only the first 500 fields are kept, with commas, single quotes and semicolons
                ' stripped. Missing fields become "", so a short record does not fail on the fixed
                ' indexes up to 58 below.
                Dim tmpItem() As String = pr.ReadFields
                Dim strItem() As String = Nothing
                ReDim strItem(500)
                For i As Integer = 0 To 499
                    If tmpItem.Length - 1 >= i Then
                        strItem(i) = tmpItem(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strItem(i) = ""
                    End If
                Next

                ' Each record after the first adds one more column. The first record fills the
                ' column that was already added.
                rCnt = rCnt + 1
                If rCnt > 0 Then
                    ReDim Preserve 様式24HF1WK(300, UBound(様式24HF1WK, 2) + 1)
                End If

                ' Every slot of the new column is set to "" first, so unmapped slots such as 0 and
                ' 3 read as empty rather than Nothing. 基025F1国WK_DIV relies on slot 3 being empty.
                ' The mapping below handles fields 3 to 50 as four blocks of twelve, and block n
                ' feeds suffix n of the columns in 基025F1国入. For example, fields 3, 15, 27 and 39
                ' go to slots 4, 5, 6 and 7, which become A01001 to A01004.
                For c As Integer = 0 To 様式24HF1WK.GetLength(0) - 1
                    様式24HF1WK(c, rCnt + col) = ""
                Next

                様式24HF1WK(1, rCnt + col) = strItem(1).TrimEnd("").Replace("""", "")
                様式24HF1WK(2, rCnt + col) = strItem(2).TrimEnd("").Replace("""", "")
                様式24HF1WK(4, rCnt + col) = strItem(3).TrimEnd("").Replace("""", "")

                様式24HF1WK(91, rCnt + col) = strItem(4).TrimEnd("").Replace("""", "")
                様式24HF1WK(95, rCnt + col) = strItem(5).TrimEnd("").Replace("""", "")
                様式24HF1WK(58, rCnt + col) = strItem(6).TrimEnd("").Replace("""", "")
                様式24HF1WK(107, rCnt + col) = strItem(7).TrimEnd("").Replace("""", "")
                様式24HF1WK(111, rCnt + col) = strItem(8).TrimEnd("").Replace("""", "")

                様式24HF1WK(31, rCnt + col) = strItem(9).TrimEnd("").Replace("""", "")
                様式24HF1WK(99, rCnt + col) = strItem(10).TrimEnd("").Replace("""", "")
                様式24HF1WK(103, rCnt + col) = strItem(11).TrimEnd("").Replace("""", "")

                '2018/7 1/4調剤年度分追加
                様式24HF1WK(121, rCnt + col) = strItem(12).TrimEnd("").Replace("""", "")
                様式24HF1WK(122, rCnt + col) = strItem(13).TrimEnd("").Replace("""", "")
                様式24HF1WK(123, rCnt + col) = strItem(14).TrimEnd("").Replace("""", "")

                様式24HF1WK(5, rCnt + col) = strItem(15).TrimEnd("").Replace("""", "")
                様式24HF1WK(92, rCnt + col) = strItem(16).TrimEnd("").Replace("""", "")
                様式24HF1WK(96, rCnt + col) = strItem(17).TrimEnd("").Replace("""", "")
                様式24HF1WK(59, rCnt + col) = strItem(18).TrimEnd("").Replace("""", "")
                様式24HF1WK(108, rCnt + col) = strItem(19).TrimEnd("").Replace("""", "")
                様式24HF1WK(112, rCnt + col) = strItem(20).TrimEnd("").Replace("""", "")
                様式24HF1WK(32, rCnt + col) = strItem(21).TrimEnd("").Replace("""", "")
                様式24HF1WK(100, rCnt + col) = strItem(22).TrimEnd("").Replace("""", "")
                様式24HF1WK(104, rCnt + col) = strItem(23).TrimEnd("").Replace("""", "")
                '2018/7 1/4調剤年度分追加
                様式24HF1WK(124, rCnt + col) = strItem(24).TrimEnd("").Replace("""", "")
                様式24HF1WK(125, rCnt + col) = strItem(25).TrimEnd("").Replace("""", "")
                様式24HF1WK(126, rCnt + col) = strItem(26).TrimEnd("").Replace("""", "")

                様式24HF1WK(6, rCnt + col) = strItem(27).TrimEnd("").Replace("""", "")
                様式24HF1WK(93, rCnt + col) = strItem(28).TrimEnd("").Replace("""", "")
                様式24HF1WK(97, rCnt + col) = strItem(29).TrimEnd("").Replace("""", "")
                様式24HF1WK(60, rCnt + col) = strItem(30).TrimEnd("").Replace("""", "")
                様式24HF1WK(109, rCnt + col) = strItem(31).TrimEnd("").Replace("""", "")
                様式24HF1WK(113, rCnt + col) = strItem(32).TrimEnd("").Replace("""", "")
                様式24HF1WK(33, rCnt + col) = strItem(33).TrimEnd("").Replace("""", "")
                様式24HF1WK(101, rCnt + col) = strItem(34).TrimEnd("").Replace("""", "")
                様式24HF1WK(105, rCnt + col) = strItem(35).TrimEnd("").Replace("""", "")
                '2018/7 1/4調剤年度分追加
                様式24HF1WK(127, rCnt + col) = strItem(36).TrimEnd("").Replace("""", "")
                様式24HF1WK(128, rCnt + col) = strItem(37).TrimEnd("").Replace("""", "")
                様式24HF1WK(129, rCnt + col) = strItem(38).TrimEnd("").Replace("""", "")

                様式24HF1WK(7, rCnt + col) = strItem(39).TrimEnd("").Replace("""", "")
                様式24HF1WK(94, rCnt + col) = strItem(40).TrimEnd("").Replace("""", "")
                様式24HF1WK(98, rCnt + col) = strItem(41).TrimEnd("").Replace("""", "")
                様式24HF1WK(61, rCnt + col) = strItem(42).TrimEnd("").Replace("""", "")
                様式24HF1WK(110, rCnt + col) = strItem(43).TrimEnd("").Replace("""", "")
                様式24HF1WK(114, rCnt + col) = strItem(44).TrimEnd("").Replace("""", "")
                様式24HF1WK(34, rCnt + col) = strItem(45).TrimEnd("").Replace("""", "")
                様式24HF1WK(102, rCnt + col) = strItem(46).TrimEnd("").Replace("""", "")
                様式24HF1WK(106, rCnt + col) = strItem(47).TrimEnd("").Replace("""", "")
                '2018/7 1/4調剤年度分追加
                様式24HF1WK(130, rCnt + col) = strItem(48).TrimEnd("").Replace("""", "")
                様式24HF1WK(131, rCnt + col) = strItem(49).TrimEnd("").Replace("""", "")
                様式24HF1WK(132, rCnt + col) = strItem(50).TrimEnd("").Replace("""", "")


                様式24HF1WK(115, rCnt + col) = strItem(51).TrimEnd("").Replace("""", "")
                様式24HF1WK(116, rCnt + col) = strItem(52).TrimEnd("").Replace("""", "")
                様式24HF1WK(119, rCnt + col) = strItem(53).TrimEnd("").Replace("""", "")
                様式24HF1WK(120, rCnt + col) = strItem(54).TrimEnd("").Replace("""", "")
                様式24HF1WK(117, rCnt + col) = strItem(55).TrimEnd("").Replace("""", "")
                様式24HF1WK(118, rCnt + col) = strItem(56).TrimEnd("").Replace("""", "")
                様式24HF1WK(133, rCnt + col) = strItem(57).TrimEnd("").Replace("""", "")
                様式24HF1WK(134, rCnt + col) = strItem(58).TrimEnd("").Replace("""", "")

            End While

            ' An empty file removes the column added before the loop. If the table was Nothing
            ' before this call, it is left with zero columns rather than Nothing.
            If rCnt < 0 Then ReDim Preserve 様式24HF1WK(300, col - 1)
            pr.Close()

            ' A missing file and an empty file both return False.
            If rCnt >= 0 Then
                基025F1国WKIN = True 'データあり
            End If

        Catch ex As Exception
            ' The method name is added to the message and the original error is kept as the inner
            ' exception. Columns added before the failure stay in the table.
            Throw New Exception("基025F1国WKIN " & ex.Message, ex)
        Finally
            ' The parser is closed on every path, including when an exception is thrown.
            If pr IsNot Nothing Then pr.Close()
        End Try

    End Function

    ''' <summary>
    ''' Writes gDIV into slot 3 of every column whose slot 3 is still empty. Columns from
    ''' 基025F1国WKIN always start with slot 3 empty, so calling this after each load tags only that
    ''' file's records. If the table is Nothing, GetLength throws and the error is rethrown with the
    ''' method name.
    ''' </summary>
    Public Function 基025F1国WK_DIV(ByVal gDIV As String) As Boolean
        基025F1国WK_DIV = False

        Try

            'SHIKIBETSUKB ' 識別区分
            For i As Integer = 0 To 様式24HF1WK.GetLength(1) - 1
                ' VB string equality treats Nothing as "", so a slot holding Nothing is filled as
                ' well.
                If 様式24HF1WK(3, i) = "" Then
                    様式24HF1WK(3, i) = gDIV
                End If
            Next i

            基025F1国WK_DIV = True
        Catch ex As Exception
            Throw New Exception("基025F1国WK_DIV " & ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Sends one UPDATE to 様式24HF1 for each loaded column that passes both checks. Text columns are
    ''' quoted and numeric columns go through Val. Returns False only when nothing has been loaded;
    ''' otherwise it returns True after the loop.
    ''' </summary>
    Public Function 基025F1国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基025F1国入 = False

        Try
            If 様式24HF1WK Is Nothing Then
                Exit Function
            End If

            Dim max As Integer = 様式24HF1WK.GetLength(1) - 1

            Dim strSQL As String = ""
            For i As Integer = 0 To max
                ' Processing stops at the first column that fails this test, and later columns are
                ' skipped. 基025F1国WKIN stores "" in slot 0, never Nothing, so for those columns
                ' the stop depends on slot 1 being empty.
                If 様式24HF1WK(0, i) Is Nothing OrElse 様式24HF1WK(1, i) = "" Then
                    Exit For
                End If

                Dim mode As String = 様式24HF1WK(0, i)
                Dim kbn As String
                ' Codes are normalized by 数値項目_56, so "007" becomes "7". Non-numeric text throws,
                ' and the whole run ends after earlier statements have already been sent.
                Dim tcd As String = 数値項目_56(様式24HF1WK(1, i))
                Dim hcd As String = 数値項目_56(様式24HF1WK(2, i))

                ' pﾈﾝﾄﾞ must parse with Date.Parse under the current culture. For example,
                ' "2018/04/01" becomes "20180401" for the lookup. The row is updated only when the
                ' lookup result is 1 and slot 3 is numerically 1, which is what 基025F1国WK_DIV
                ' writes when given "1".
                If (ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & tcd & " AND HCD=" & hcd, 0)) = 1 And 様式24HF1WK(3, i) = 1 Then
                    ' kbn is the separator placed before each SET item: empty for the first item
                    ' and a comma after that.
                    kbn = ""
                    kbn = ""

                    strSQL = ""
                    strSQL = strSQL & "UPDATE 様式24HF1"
                    strSQL = strSQL & "   SET "

                    ' Slots 4 to 7 come from CSV fields 3, 15, 27 and 39, one per block.
                    strSQL = strSQL & kbn & "A01001 = '" & 様式24HF1WK(4, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01002 = '" & 様式24HF1WK(5, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01003 = '" & 様式24HF1WK(6, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01004 = '" & 様式24HF1WK(7, i) & "'"
                    kbn = ","

                    ' Val turns blank or non-numeric text into 0 and keeps a leading number. For
                    ' example, "" gives 0 and "12abc" gives 12.
                    strSQL = strSQL & kbn & "A03101 = " & Val(様式24HF1WK(91, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03102 = " & Val(様式24HF1WK(92, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03103 = " & Val(様式24HF1WK(93, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03104 = " & Val(様式24HF1WK(94, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A03201 = " & Val(様式24HF1WK(95, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03202 = " & Val(様式24HF1WK(96, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03203 = " & Val(様式24HF1WK(97, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03204 = " & Val(様式24HF1WK(98, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A01301 = '" & 様式24HF1WK(31, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01302 = '" & 様式24HF1WK(32, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01303 = '" & 様式24HF1WK(33, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01304 = '" & 様式24HF1WK(34, i) & "'"
                    kbn = ","

                    strSQL = strSQL & kbn & "A03401 = " & Val(様式24HF1WK(99, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03402 = " & Val(様式24HF1WK(100, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03403 = " & Val(様式24HF1WK(101, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03404 = " & Val(様式24HF1WK(102, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A03501 = " & Val(様式24HF1WK(103, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03502 = " & Val(様式24HF1WK(104, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03503 = " & Val(様式24HF1WK(105, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03504 = " & Val(様式24HF1WK(106, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A01601 = '" & 様式24HF1WK(58, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01602 = '" & 様式24HF1WK(59, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01603 = '" & 様式24HF1WK(60, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01604 = '" & 様式24HF1WK(61, i) & "'"
                    kbn = ","

                    strSQL = strSQL & kbn & "A03701 = " & Val(様式24HF1WK(107, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03702 = " & Val(様式24HF1WK(108, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03703 = " & Val(様式24HF1WK(109, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03704 = " & Val(様式24HF1WK(110, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A03801 = " & Val(様式24HF1WK(111, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03802 = " & Val(様式24HF1WK(112, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03803 = " & Val(様式24HF1WK(113, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03804 = " & Val(様式24HF1WK(114, i))
                    kbn = ","

                    ' The source slots step by three (121, 124, 127, 130) because each block's
                    ' last three fields go to three consecutive slots, such as 121 to 123 for
                    ' fields 12 to 14.
                    strSQL = strSQL & kbn & "A01901 = '" & 様式24HF1WK(121, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01902 = '" & 様式24HF1WK(124, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01903 = '" & 様式24HF1WK(127, i) & "'"
                    kbn = ","
                    strSQL = strSQL & kbn & "A01904 = '" & 様式24HF1WK(130, i) & "'"
                    kbn = ","

                    strSQL = strSQL & kbn & "A03901 = " & Val(様式24HF1WK(122, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03902 = " & Val(様式24HF1WK(125, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03903 = " & Val(様式24HF1WK(128, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A03904 = " & Val(様式24HF1WK(131, i))
                    kbn = ","

                    strSQL = strSQL & kbn & "A04001 = " & Val(様式24HF1WK(123, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A04002 = " & Val(様式24HF1WK(126, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A04003 = " & Val(様式24HF1WK(129, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A04004 = " & Val(様式24HF1WK(132, i))
                    kbn = ","

                    ' Slots 115 to 120, 133 and 134 hold fields 51 to 58, but not in that order.
                    ' A044 and A045 read fields 55 and 56, and A047 and A048 read fields 53 and
                    ' 54.
                    strSQL = strSQL & kbn & "A041 = " & Val(様式24HF1WK(115, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A042 = " & Val(様式24HF1WK(116, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A044 = " & Val(様式24HF1WK(117, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A045 = " & Val(様式24HF1WK(118, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A047 = " & Val(様式24HF1WK(119, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A048 = " & Val(様式24HF1WK(120, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A049 = " & Val(様式24HF1WK(133, i))
                    kbn = ","
                    strSQL = strSQL & kbn & "A050 = " & Val(様式24HF1WK(134, i))
                    kbn = ","

                    ' The WHERE clause uses pﾈﾝﾄﾞ exactly as passed, not the yyyyMMdd form used in
                    ' the check above. The codes are written unquoted as numbers.
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & tcd
                    strSQL = strSQL & " AND 保険者番号 = " & hcd

                    ' Each qualifying column is sent as its own statement.
                    Dim cnt As Integer = DBC.ExecuteSql5(strSQL)
                End If
            Next i

            基025F1国入 = True
        Catch ex As Exception
            Throw New Exception("基025F1国入 " & ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Parses the text as a Long under the invariant culture and returns its plain digits. For
    ''' example, " 0012 " gives "12" and "-5" stays "-5". Empty or non-numeric text throws
    ''' FormatException, and a value outside the Long range throws OverflowException.
    ''' </summary>
    Private Function 数値項目_56(ByVal value As String) As String
        Return Long.Parse(value, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

End Class
