' Loads a comma-separated file into the shared two-dimensional array 様式22HF1WK, with one column
' per record and 301 row slots per column. A second method then writes a division value into row 3
' of any column that still lacks one. The loader adds its columns after any columns already held,
' so several files can be loaded in turn into one table. The loader clears row 3 but never fills
' it, so calling 基022F1国WK_DIV after each load tags only the columns that load added. Both methods
' return True on success and rethrow any failure as a new exception whose message starts with the
' method name.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Text

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Returns False without touching the array when the file does not exist. Returns False after
    ''' an empty file, and True once at least one record has been stored.
    ''' </summary>
    Public Function 基022F1国WKIN(ByVal gFILE As String) As Boolean

        Dim WW_ENCODING As Encoding
        Dim tf As TextFieldParser = Nothing

        基022F1国WKIN = False

        Try
            If IO.File.Exists(gFILE) = False Then
                基022F1国WKIN = False
                Exit Function
            End If
            ' WW_CNT is the number of records read minus one. It stays -1 on an empty file, and
            ' that is how an empty file is detected after the loop.
            Dim WW_CNT As Integer = -1
            ' WW_CNT2 is the column index that receives this file's first record.
            Dim WW_CNT2 As Integer = 0
            ' Code page 932 is the Windows Japanese (Shift_JIS) code page, and the file must use
            ' it or the text fields will be decoded wrongly.
            WW_ENCODING = Encoding.GetEncoding(932)
            tf = New TextFieldParser(gFILE, WW_ENCODING)

            tf.TextFieldType = FieldType.Delimited
            tf.SetDelimiters(",")

            Dim WW_LINEStr() As String

            ' On the first load the array is created with one empty column, index 0.
            If 様式22HF1WK Is Nothing Then
                ReDim 様式22HF1WK(300, 0)
                WW_CNT2 = 0
            Else
                ' Setting the second upper bound to the old length adds exactly one column. With 5
                ' columns (0 to 4) the array grows to 6, and WW_CNT2 becomes 5, the new column.
                ReDim Preserve 様式22HF1WK(300, 様式22HF1WK.GetLength(1) + 0)
                WW_CNT2 = 様式22HF1WK.GetLength(1) - 1
            End If

            While Not tf.EndOfData

                WW_LINEStr = tf.ReadFields()

                ' WW_Line always has 501 slots, so the fixed index reads below never go out of
                ' range. Fields past the end of the record become "", fields beyond index 499 are
                ' dropped, and slot 500 stays unset.
                Dim WW_Line(500) As String
                ReDim WW_Line(500)
                For i As Integer = 0 To 499
                    If i <= WW_LINEStr.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field here.
                        ' Double quotes are removed later, when the value is stored.
                        WW_Line(i) = WW_LINEStr(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        WW_Line(i) = ""
                    End If
                Next

                WW_CNT = WW_CNT + 1
                ' The first record fills the column prepared before the loop, and each later
                ' record adds one more column. Record n (counting from 0) lands in column WW_CNT2
                ' + n.
                If WW_CNT > 0 Then
                    ReDim Preserve 様式22HF1WK(300, 様式22HF1WK.GetLength(1) + 0)
                End If

                ' Every row of the target column is cleared first, so the rows the mapping skips
                ' hold "" rather than Nothing. These include row 0, row 3 (left for 基022F1国WK_DIV)
                ' and row 230.
                Dim ix As Integer = 0
                ' The mapping reads four blocks of fields starting at 3, 40, 77 and 114, each 37
                ' apart. Each block's first eleven fields go to rows stepping by 9 from 4, 5, 6
                ' and 7 (field 3 to row 4, field 4 to row 13, up to field 13 to row 94). The
                ' twelfth field of each block goes to rows 112 to 115, and the field 17 after that
                ' goes to rows 211 to 214. Fields 1 and 2 go to rows 1 and 2, fields 151 to 160 go
                ' to rows 220 to 229, field 161 goes to row 231, and field 0 is unused.
                For ix = 0 To 様式22HF1WK.GetLength(0) - 1
                    '初期化
                    様式22HF1WK(ix, WW_CNT + WW_CNT2) = ""
                Next
                'データ設定
                様式22HF1WK(1, WW_CNT + WW_CNT2) = WW_Line(1).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(2, WW_CNT + WW_CNT2) = WW_Line(2).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(4, WW_CNT + WW_CNT2) = WW_Line(3).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(13, WW_CNT + WW_CNT2) = WW_Line(4).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(22, WW_CNT + WW_CNT2) = WW_Line(5).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(31, WW_CNT + WW_CNT2) = WW_Line(6).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(40, WW_CNT + WW_CNT2) = WW_Line(7).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(49, WW_CNT + WW_CNT2) = WW_Line(8).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(58, WW_CNT + WW_CNT2) = WW_Line(9).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(67, WW_CNT + WW_CNT2) = WW_Line(10).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(76, WW_CNT + WW_CNT2) = WW_Line(11).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(85, WW_CNT + WW_CNT2) = WW_Line(12).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(94, WW_CNT + WW_CNT2) = WW_Line(13).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(112, WW_CNT + WW_CNT2) = WW_Line(14).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(211, WW_CNT + WW_CNT2) = WW_Line(31).TrimEnd().Replace(Chr(34), "") '利用者負担段階
                様式22HF1WK(5, WW_CNT + WW_CNT2) = WW_Line(40).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(14, WW_CNT + WW_CNT2) = WW_Line(41).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(23, WW_CNT + WW_CNT2) = WW_Line(42).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(32, WW_CNT + WW_CNT2) = WW_Line(43).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(41, WW_CNT + WW_CNT2) = WW_Line(44).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(50, WW_CNT + WW_CNT2) = WW_Line(45).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(59, WW_CNT + WW_CNT2) = WW_Line(46).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(68, WW_CNT + WW_CNT2) = WW_Line(47).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(77, WW_CNT + WW_CNT2) = WW_Line(48).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(86, WW_CNT + WW_CNT2) = WW_Line(49).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(95, WW_CNT + WW_CNT2) = WW_Line(50).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(113, WW_CNT + WW_CNT2) = WW_Line(51).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(212, WW_CNT + WW_CNT2) = WW_Line(68).TrimEnd().Replace(Chr(34), "") 'レスパイト利用連続日数
                様式22HF1WK(6, WW_CNT + WW_CNT2) = WW_Line(77).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(15, WW_CNT + WW_CNT2) = WW_Line(78).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(24, WW_CNT + WW_CNT2) = WW_Line(79).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(33, WW_CNT + WW_CNT2) = WW_Line(80).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(42, WW_CNT + WW_CNT2) = WW_Line(81).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(51, WW_CNT + WW_CNT2) = WW_Line(82).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(60, WW_CNT + WW_CNT2) = WW_Line(83).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(69, WW_CNT + WW_CNT2) = WW_Line(84).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(78, WW_CNT + WW_CNT2) = WW_Line(85).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(87, WW_CNT + WW_CNT2) = WW_Line(86).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(96, WW_CNT + WW_CNT2) = WW_Line(87).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(114, WW_CNT + WW_CNT2) = WW_Line(88).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(213, WW_CNT + WW_CNT2) = WW_Line(105).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成日
                様式22HF1WK(7, WW_CNT + WW_CNT2) = WW_Line(114).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(16, WW_CNT + WW_CNT2) = WW_Line(115).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(25, WW_CNT + WW_CNT2) = WW_Line(116).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(34, WW_CNT + WW_CNT2) = WW_Line(117).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(43, WW_CNT + WW_CNT2) = WW_Line(118).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(52, WW_CNT + WW_CNT2) = WW_Line(119).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(61, WW_CNT + WW_CNT2) = WW_Line(120).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(70, WW_CNT + WW_CNT2) = WW_Line(121).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(79, WW_CNT + WW_CNT2) = WW_Line(122).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(88, WW_CNT + WW_CNT2) = WW_Line(123).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(97, WW_CNT + WW_CNT2) = WW_Line(124).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(115, WW_CNT + WW_CNT2) = WW_Line(125).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(214, WW_CNT + WW_CNT2) = WW_Line(142).TrimEnd().Replace(Chr(34), "") '利用者単位数計画生成時間
                様式22HF1WK(220, WW_CNT + WW_CNT2) = WW_Line(151).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(221, WW_CNT + WW_CNT2) = WW_Line(152).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(222, WW_CNT + WW_CNT2) = WW_Line(153).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(223, WW_CNT + WW_CNT2) = WW_Line(154).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(224, WW_CNT + WW_CNT2) = WW_Line(155).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(225, WW_CNT + WW_CNT2) = WW_Line(156).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(226, WW_CNT + WW_CNT2) = WW_Line(157).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(227, WW_CNT + WW_CNT2) = WW_Line(158).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(228, WW_CNT + WW_CNT2) = WW_Line(159).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(229, WW_CNT + WW_CNT2) = WW_Line(160).TrimEnd().Replace(Chr(34), "") '種類（数字４）
                様式22HF1WK(231, WW_CNT + WW_CNT2) = WW_Line(161).TrimEnd().Replace(Chr(34), "") '種類（数字４）
            End While
            ' When no record was read, shrinking to WW_CNT2 - 1 removes the column prepared before
            ' the loop. If the array started as Nothing, it is left as a 301-by-0 array rather
            ' than Nothing.
            If WW_CNT < 0 Then ReDim Preserve 様式22HF1WK(300, WW_CNT2 - 1)
            tf.Close()
            ' True only when at least one record was read. An empty file returns False, and the
            ' column added above is given back.
            If WW_CNT >= 0 Then
                基022F1国WKIN = True
                Exit Function
            End If
            ' Only reached for an empty file, so the function returns the False set on entry.
            Exit Function

        Catch ex As Exception
            ' Any failure, including a MalformedLineException from TextFieldParser, is rethrown
            ' with the method name prefixed and the original kept as the inner exception.
            Throw New Exception("基022F1国WKIN " & ex.Message, ex)
        Finally
            ' Runs on every exit path, including the early missing-file exit, where the parser is
            ' still Nothing.
            If tf IsNot Nothing Then tf.Close()
        End Try

    End Function

    '総括表WKDIV作成
    Public Function 基022F1国WK_DIV(ByVal gDIV As String) As Boolean

        Dim i As Integer

        基022F1国WK_DIV = False

        Try

            ' Goes through every column of the shared array. If the array was never created,
            ' GetLength fails and the error is rethrown below, so this must be called after
            ' 基022F1国WKIN.
            For i = 0 To 様式22HF1WK.GetLength(1) - 1
                ' Only blank row-3 cells receive gDIV, so columns tagged by an earlier call keep
                ' their value. For example, file A followed by a call with "1", then file B
                ' followed by a call with "2", leaves A's columns holding "1" and B's holding "2".
                If 様式22HF1WK(3, i) = "" Then
                    様式22HF1WK(3, i) = gDIV
                End If
            Next
            基022F1国WK_DIV = True
            ' Returns True even when the array has no columns and nothing was written.
            Exit Function

        Catch ex As Exception
            ' Any failure is rethrown with this method's name prefixed and the original kept as
            ' the inner exception.
            Throw New Exception("基022F1国WK_DIV " & ex.Message, ex)
        End Try

    End Function

End Class
