' Loads rows from a comma-delimited file into the shared two-dimensional array 様式24HF012WK, and
' then lets a caller stamp a region value into slot 3 of the records. Each record is one index of
' the array's second dimension and holds 301 string slots. 基024F12国WKIN appends to whatever the
' array already holds, so repeated calls gather records from several files. 基024F12国WK_DIV should
' run after a load: it fills slot 3 only where it is still empty, and the loader clears slot 3 of
' each new record without writing it. Both methods rethrow any failure with their own name
' prefixed to the message.
Partial Public Class FPDCLASSck

    '******************************************************************************
    '　機能：基幹システムより取得した様式24HF012の情報をワークに展開する関数
    '    
    '　引数：gFILE      （INI）  :  CSVファイル名称
    '    
    '　戻値：True : 該当ファイルの該当レコードあり
    '        False: 該当ファイルの該当レコードなし、エラー    
    '******************************************************************************
    Public Function 基024F12国WKIN(ByVal gFILE As String) As Boolean

        基024F12国WKIN = False
        ' Declared outside the Try so the Finally block can close the parser even when reading
        ' fails partway.
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            ' A missing file returns False before the array is touched, so records loaded earlier
            ' stay as they were.
            If System.IO.File.Exists(gFILE) = False Then
                基024F12国WKIN = False
                Exit Function
            End If

            ' Zero-based index of the last row read in this call. It stays -1 when the file has no
            ' rows, and that value later decides both the return value and the shrinking of the
            ' array.
            Dim reccnt As Integer = -1
            ' Record index where this call's first row goes, which equals the number of records
            ' held before the call.
            Dim NoDataCnt As Integer = 0
            ' Code page 932 is the Windows Japanese Shift-JIS encoding, so the file must be in
            ' that encoding for text to decode correctly.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")

            ' One empty record slot is reserved before any row is read, so the first row can be
            ' written without another resize.
            If 様式24HF012WK Is Nothing Then
                ReDim 様式24HF012WK(300, 0)
                NoDataCnt = 0
            Else
                ' ReDim Preserve may change only the last dimension, which is why records run
                ' along the second dimension. For example, with 3 records held the new upper bound
                ' is 3, the length becomes 4, and NoDataCnt is 3, so the first new row lands at
                ' index 3.
                ReDim Preserve 様式24HF012WK(300, 様式24HF012WK.GetLength(1))
                NoDataCnt = 様式24HF012WK.GetLength(1) - 1
            End If

            Do Until MyReader.EndOfData

                ' ReadFields splits on commas but follows the parser's quoting rules, so a quoted
                ' field may still contain commas, which the next loop strips out.
                Dim currentRow As String() = MyReader.ReadFields()

                Dim strAry As String()
                ReDim strAry(500)

                ' Copies the first 500 fields into a fixed-size buffer so the later reads up to
                ' index 217 never go out of range on a short row. Missing fields become empty
                ' strings, and fields beyond index 499 are dropped.
                For s As Integer = 0 To 499
                    If s <= currentRow.Length - 1 Then
                        strAry(s) = currentRow(s).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strAry(s) = ""
                    End If
                Next

                ' The first row uses the slot reserved before the loop, and each later row adds
                ' one more slot. Continuing the example, the second row has reccnt 1, so the array
                ' grows to length 5 and the row goes to index 4.
                reccnt = reccnt + 1
                If reccnt > 0 Then
                    ReDim Preserve 様式24HF012WK(300, 様式24HF012WK.GetLength(1))
                End If


                ' Every slot of the new record is reset to an empty string, so slots not copied
                ' below, including slot 3 used by 基024F12国WK_DIV, hold "" rather than Nothing. The
                ' assignments that follow copy selected columns with trailing blanks and double
                ' quotes removed. Columns 1 and 2 keep their index, while each other copied column
                ' n goes to slot n+1; for example, column 15 goes to slot 16.
                For i As Integer = 0 To 様式24HF012WK.GetLength(0) - 1
                    様式24HF012WK(i, reccnt + NoDataCnt) = ""
                Next

                様式24HF012WK(1, reccnt + NoDataCnt) = strAry(1).TrimEnd.Replace("""", "")
                様式24HF012WK(2, reccnt + NoDataCnt) = strAry(2).TrimEnd.Replace("""", "")
                様式24HF012WK(16, reccnt + NoDataCnt) = strAry(15).TrimEnd.Replace("""", "")
                様式24HF012WK(17, reccnt + NoDataCnt) = strAry(16).TrimEnd.Replace("""", "")
                様式24HF012WK(18, reccnt + NoDataCnt) = strAry(17).TrimEnd.Replace("""", "")
                様式24HF012WK(19, reccnt + NoDataCnt) = strAry(18).TrimEnd.Replace("""", "")
                様式24HF012WK(28, reccnt + NoDataCnt) = strAry(27).TrimEnd.Replace("""", "")
                様式24HF012WK(29, reccnt + NoDataCnt) = strAry(28).TrimEnd.Replace("""", "")
                様式24HF012WK(30, reccnt + NoDataCnt) = strAry(29).TrimEnd.Replace("""", "")
                様式24HF012WK(31, reccnt + NoDataCnt) = strAry(30).TrimEnd.Replace("""", "")
                様式24HF012WK(32, reccnt + NoDataCnt) = strAry(31).TrimEnd.Replace("""", "")
                様式24HF012WK(33, reccnt + NoDataCnt) = strAry(32).TrimEnd.Replace("""", "")
                様式24HF012WK(34, reccnt + NoDataCnt) = strAry(33).TrimEnd.Replace("""", "")
                様式24HF012WK(35, reccnt + NoDataCnt) = strAry(34).TrimEnd.Replace("""", "")
                様式24HF012WK(37, reccnt + NoDataCnt) = strAry(36).TrimEnd.Replace("""", "")
                様式24HF012WK(38, reccnt + NoDataCnt) = strAry(37).TrimEnd.Replace("""", "")
                様式24HF012WK(39, reccnt + NoDataCnt) = strAry(38).TrimEnd.Replace("""", "")
                様式24HF012WK(40, reccnt + NoDataCnt) = strAry(39).TrimEnd.Replace("""", "")
                様式24HF012WK(61, reccnt + NoDataCnt) = strAry(60).TrimEnd.Replace("""", "")
                様式24HF012WK(62, reccnt + NoDataCnt) = strAry(61).TrimEnd.Replace("""", "")
                様式24HF012WK(63, reccnt + NoDataCnt) = strAry(62).TrimEnd.Replace("""", "")
                様式24HF012WK(64, reccnt + NoDataCnt) = strAry(63).TrimEnd.Replace("""", "")
                様式24HF012WK(73, reccnt + NoDataCnt) = strAry(72).TrimEnd.Replace("""", "")
                様式24HF012WK(74, reccnt + NoDataCnt) = strAry(73).TrimEnd.Replace("""", "")
                様式24HF012WK(75, reccnt + NoDataCnt) = strAry(74).TrimEnd.Replace("""", "")
                様式24HF012WK(76, reccnt + NoDataCnt) = strAry(75).TrimEnd.Replace("""", "")
                様式24HF012WK(77, reccnt + NoDataCnt) = strAry(76).TrimEnd.Replace("""", "")
                様式24HF012WK(78, reccnt + NoDataCnt) = strAry(77).TrimEnd.Replace("""", "")
                様式24HF012WK(79, reccnt + NoDataCnt) = strAry(78).TrimEnd.Replace("""", "")
                様式24HF012WK(80, reccnt + NoDataCnt) = strAry(79).TrimEnd.Replace("""", "")
                様式24HF012WK(82, reccnt + NoDataCnt) = strAry(81).TrimEnd.Replace("""", "")
                様式24HF012WK(83, reccnt + NoDataCnt) = strAry(82).TrimEnd.Replace("""", "")
                様式24HF012WK(84, reccnt + NoDataCnt) = strAry(83).TrimEnd.Replace("""", "")
                様式24HF012WK(85, reccnt + NoDataCnt) = strAry(84).TrimEnd.Replace("""", "")
                様式24HF012WK(106, reccnt + NoDataCnt) = strAry(105).TrimEnd.Replace("""", "")
                様式24HF012WK(107, reccnt + NoDataCnt) = strAry(106).TrimEnd.Replace("""", "")
                様式24HF012WK(108, reccnt + NoDataCnt) = strAry(107).TrimEnd.Replace("""", "")
                様式24HF012WK(109, reccnt + NoDataCnt) = strAry(108).TrimEnd.Replace("""", "")
                様式24HF012WK(118, reccnt + NoDataCnt) = strAry(117).TrimEnd.Replace("""", "")
                様式24HF012WK(119, reccnt + NoDataCnt) = strAry(118).TrimEnd.Replace("""", "")
                様式24HF012WK(120, reccnt + NoDataCnt) = strAry(119).TrimEnd.Replace("""", "")
                様式24HF012WK(121, reccnt + NoDataCnt) = strAry(120).TrimEnd.Replace("""", "")
                様式24HF012WK(122, reccnt + NoDataCnt) = strAry(121).TrimEnd.Replace("""", "")
                様式24HF012WK(123, reccnt + NoDataCnt) = strAry(122).TrimEnd.Replace("""", "")
                様式24HF012WK(124, reccnt + NoDataCnt) = strAry(123).TrimEnd.Replace("""", "")
                様式24HF012WK(125, reccnt + NoDataCnt) = strAry(124).TrimEnd.Replace("""", "")
                様式24HF012WK(127, reccnt + NoDataCnt) = strAry(126).TrimEnd.Replace("""", "")
                様式24HF012WK(128, reccnt + NoDataCnt) = strAry(127).TrimEnd.Replace("""", "")
                様式24HF012WK(129, reccnt + NoDataCnt) = strAry(128).TrimEnd.Replace("""", "")
                様式24HF012WK(130, reccnt + NoDataCnt) = strAry(129).TrimEnd.Replace("""", "")
                様式24HF012WK(151, reccnt + NoDataCnt) = strAry(150).TrimEnd.Replace("""", "")
                様式24HF012WK(152, reccnt + NoDataCnt) = strAry(151).TrimEnd.Replace("""", "")
                様式24HF012WK(153, reccnt + NoDataCnt) = strAry(152).TrimEnd.Replace("""", "")
                様式24HF012WK(154, reccnt + NoDataCnt) = strAry(153).TrimEnd.Replace("""", "")
                様式24HF012WK(163, reccnt + NoDataCnt) = strAry(162).TrimEnd.Replace("""", "")
                様式24HF012WK(164, reccnt + NoDataCnt) = strAry(163).TrimEnd.Replace("""", "")
                様式24HF012WK(165, reccnt + NoDataCnt) = strAry(164).TrimEnd.Replace("""", "")
                様式24HF012WK(166, reccnt + NoDataCnt) = strAry(165).TrimEnd.Replace("""", "")
                様式24HF012WK(167, reccnt + NoDataCnt) = strAry(166).TrimEnd.Replace("""", "")
                様式24HF012WK(168, reccnt + NoDataCnt) = strAry(167).TrimEnd.Replace("""", "")
                様式24HF012WK(169, reccnt + NoDataCnt) = strAry(168).TrimEnd.Replace("""", "")
                様式24HF012WK(170, reccnt + NoDataCnt) = strAry(169).TrimEnd.Replace("""", "")
                様式24HF012WK(172, reccnt + NoDataCnt) = strAry(171).TrimEnd.Replace("""", "")
                様式24HF012WK(173, reccnt + NoDataCnt) = strAry(172).TrimEnd.Replace("""", "")
                様式24HF012WK(174, reccnt + NoDataCnt) = strAry(173).TrimEnd.Replace("""", "")
                様式24HF012WK(175, reccnt + NoDataCnt) = strAry(174).TrimEnd.Replace("""", "")
                様式24HF012WK(195, reccnt + NoDataCnt) = strAry(194).TrimEnd.Replace("""", "")
                様式24HF012WK(196, reccnt + NoDataCnt) = strAry(195).TrimEnd.Replace("""", "")
                様式24HF012WK(197, reccnt + NoDataCnt) = strAry(196).TrimEnd.Replace("""", "")
                様式24HF012WK(198, reccnt + NoDataCnt) = strAry(197).TrimEnd.Replace("""", "")
                様式24HF012WK(207, reccnt + NoDataCnt) = strAry(206).TrimEnd.Replace("""", "")
                様式24HF012WK(208, reccnt + NoDataCnt) = strAry(207).TrimEnd.Replace("""", "")
                様式24HF012WK(209, reccnt + NoDataCnt) = strAry(208).TrimEnd.Replace("""", "")
                様式24HF012WK(210, reccnt + NoDataCnt) = strAry(209).TrimEnd.Replace("""", "")
                様式24HF012WK(211, reccnt + NoDataCnt) = strAry(210).TrimEnd.Replace("""", "")
                様式24HF012WK(212, reccnt + NoDataCnt) = strAry(211).TrimEnd.Replace("""", "")
                様式24HF012WK(213, reccnt + NoDataCnt) = strAry(212).TrimEnd.Replace("""", "")
                様式24HF012WK(214, reccnt + NoDataCnt) = strAry(213).TrimEnd.Replace("""", "")
                様式24HF012WK(215, reccnt + NoDataCnt) = strAry(214).TrimEnd.Replace("""", "")
                様式24HF012WK(216, reccnt + NoDataCnt) = strAry(215).TrimEnd.Replace("""", "")
                様式24HF012WK(217, reccnt + NoDataCnt) = strAry(216).TrimEnd.Replace("""", "")
                様式24HF012WK(218, reccnt + NoDataCnt) = strAry(217).TrimEnd.Replace("""", "")
            Loop
            ' When no rows were read, the reserved slot is removed again by setting the bound back
            ' to NoDataCnt-1. An array that held 3 records returns to length 3, and an array
            ' created in this call ends with an empty second dimension.
            If reccnt < 0 Then ReDim Preserve 様式24HF012WK(300, NoDataCnt - 1)

            MyReader.Close()

            ' True only when at least one record was read. An empty file gives False, and the row
            ' slot added above is given back.
            If reccnt >= 0 Then 基024F12国WKIN = True

        Catch ex As Exception
            ' The caught exception is kept as InnerException, and the message gains the function
            ' name so callers can tell which loader failed.
            Throw New Exception("基024F12国WKIN " & ex.Message, ex)
        Finally
            ' Also runs on the error path and on the early Exit Function for a missing file. In
            ' that early case the parser was never created, which is why the Nothing check is
            ' needed.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try

    End Function

    '******************************************************************************
    '　機能：基幹システムより取得した地域取得する関数（項目１）
    '    
    '　引数：gDIV      （INI）  :  地域
    '    
    '　戻値：True : 設定成功
    '        False: 設定失敗    
    '******************************************************************************
    Public Function 基024F12国WK_DIV(ByVal gDIV As String) As Boolean

        基024F12国WK_DIV = False

        Try
            Dim i As Integer
            ' Walks every record currently held, including records from earlier loads. The array
            ' must already exist: before any load, GetLength fails and the error is rethrown
            ' instead of the function returning False.
            For i = 0 To 様式24HF012WK.GetLength(1) - 1
                ' Only empty slots are filled, so calling this after each load tags the newly
                ' loaded records while earlier non-empty region values stay unchanged.
                If 様式24HF012WK(3, i) = "" Then
                    様式24HF012WK(3, i) = gDIV
                End If
            Next

            基024F12国WK_DIV = True

        Catch ex As Exception
            ' Same wrapping as the loader: the caught exception is kept as InnerException and this
            ' function's name is prefixed to the message.
            Throw New Exception("基024F12国WK_DIV " & ex.Message, ex)
        End Try

    End Function


End Class
