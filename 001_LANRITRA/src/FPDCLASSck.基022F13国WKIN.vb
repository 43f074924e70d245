' Loads a Shift-JIS CSV file into the shared two-dimensional string array 様式22HF13WK and then
' writes its values to the 様式22HF13 or 様式22HF13N table with UPDATE statements. Each column of the
' array holds one record, and fixed rows hold the prefecture number, the insurer number, a
' division code and forty numeric values. 基022F13国WKIN appends the records of one file, and
' 基022F13国WK_DIV then stamps a code into row 3 of every column that has none, so calling the pair
' once per file tags each file's records with that file's code. 基022F13国入 writes the columns coded
' 1 to 様式22HF13, and 基022F13続国入 writes the columns coded 2 to 様式22HF13N, each only where the
' ワーク参照2 check for that prefecture and insurer returns 1. Every method rethrows any error as a new
' exception whose message starts with the method name.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FPDCLASSck

#Region "基022F13国WKIN(CSV)"
    ''' <summary>
    ''' 基022F13国WKIN(CSV)
    ''' </summary>
    ''' <param name="gFILE"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基022F13国WKIN(ByVal gFILE As String) As Boolean
        ' Returns True only when the file exists and yields at least one record. A missing file
        ' returns False before the array is touched. Records are appended after any columns
        ' already in 様式22HF13WK, so several files can be loaded one after another.
        Dim R As Boolean = False
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            If System.IO.File.Exists(gFILE) = False Then
                '呼出し元で処理
                Return R
            End If
            Dim rec As Integer = -1
            Dim ix As Integer = 0
            ' Code page 932 is Shift-JIS, and fields are split on commas only.
            Dim Encod As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, Encod)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            ' Rows always span 0 to 300. One column is reserved for the first record, and ix is
            ' that column's index. For example, an array that already holds 5 columns is grown to
            ' 6, and ix becomes 5.
            If 様式22HF13WK Is Nothing Then
                ReDim 様式22HF13WK(300, 0)
                ix = 0
            Else
                ReDim Preserve 様式22HF13WK(300, 様式22HF13WK.GetLength(1))
                ix = 様式22HF13WK.GetLength(1) - 1
            End If
            '行数カウント
            While Not MyReader.EndOfData
                ' Commas, apostrophes and semicolons are stripped from every field. For example, a
                ' quoted field 1,234 becomes 1234, which Val later reads as 1234 rather than 1.
                Dim strbuf As String() = MyReader.ReadFields()
                ' Fields past the end of a short line are set to "" so that the fixed indexes used
                ' below never go out of range. Only slots 0 to 499 are filled.
                Dim str(500) As String
                For i As Integer = 0 To 499
                    If i <= strbuf.Length - 1 Then str(i) = strbuf(i).Replace(",", "").Replace("'", "").Replace(";", "") Else str(i) = ""
                Next
                ' The first record (rec 0) uses the column reserved above, and each later record
                ' grows the array by one column. A record always lands in column rec + ix, so with
                ' ix = 5 the records go to columns 5, 6, 7 and so on.
                rec = rec + 1
                If rec > 0 Then
                    ReDim Preserve 様式22HF13WK(300, 様式22HF13WK.GetLength(1))
                End If
                ' Every row of the new column is set to "" first, so unmapped rows are never
                ' Nothing. Row 0 being non-Nothing is what the update loops use to recognise a
                ' filled column, and row 3 stays "" for 基022F13国WK_DIV. The assignments below take
                ' CSV fields 1 and 2 into rows 1 and 2. Fields 19-22 and 36-39 go to rows 4, 8,
                ' 12, 16 and 36, 40, 44, 48. Each following run sits 37 fields later and one row
                ' lower, so fields 56-59 go to rows 5, 9, 13, 17. Fields 166-169 and 182-185 go to
                ' rows 68-71 and 76-79.
                For i As Integer = 0 To 様式22HF13WK.GetLength(0) - 1
                    様式22HF13WK(i, rec + ix) = ""
                Next
                '1:都道府県番号
                    様式22HF13WK(1, rec + ix) = str(1).TrimEnd.Replace("""", "")
                '2:保険者番号
                    様式22HF13WK(2, rec + ix) = str(2).TrimEnd.Replace("""", "")
                '4:Ｈ０９３０１
                    様式22HF13WK(4, rec + ix) = str(19).TrimEnd.Replace("""", "")
                '8:Ｈ０９４０１
                    様式22HF13WK(8, rec + ix) = str(20).TrimEnd.Replace("""", "")
                '12:Ｈ０９５０１
                    様式22HF13WK(12, rec + ix) = str(21).TrimEnd.Replace("""", "")
                '16:Ｈ０９６０１
                    様式22HF13WK(16, rec + ix) = str(22).TrimEnd.Replace("""", "")
                '36:Ｈ１１３０１
                    様式22HF13WK(36, rec + ix) = str(36).TrimEnd.Replace("""", "")
                '40:Ｈ１１４０１
                    様式22HF13WK(40, rec + ix) = str(37).TrimEnd.Replace("""", "")
                '44:Ｈ１１５０１
                    様式22HF13WK(44, rec + ix) = str(38).TrimEnd.Replace("""", "")
                '48:Ｈ１１６０１
                    様式22HF13WK(48, rec + ix) = str(39).TrimEnd.Replace("""", "")
                '5:Ｈ０９３０２
                    様式22HF13WK(5, rec + ix) = str(56).TrimEnd.Replace("""", "")
                '9:Ｈ０９４０２
                    様式22HF13WK(9, rec + ix) = str(57).TrimEnd.Replace("""", "")
                '13:Ｈ０９５０２
                    様式22HF13WK(13, rec + ix) = str(58).TrimEnd.Replace("""", "")
                '17:Ｈ０９６０２
                    様式22HF13WK(17, rec + ix) = str(59).TrimEnd.Replace("""", "")
                '37:Ｈ１１３０２
                    様式22HF13WK(37, rec + ix) = str(73).TrimEnd.Replace("""", "")
                '41:Ｈ１１４０２
                    様式22HF13WK(41, rec + ix) = str(74).TrimEnd.Replace("""", "")
                '45:Ｈ１１５０２
                    様式22HF13WK(45, rec + ix) = str(75).TrimEnd.Replace("""", "")
                '49:Ｈ１１６０２
                    様式22HF13WK(49, rec + ix) = str(76).TrimEnd.Replace("""", "")
                '6:Ｈ０９３０３
                    様式22HF13WK(6, rec + ix) = str(93).TrimEnd.Replace("""", "")
                '10:Ｈ０９４０３
                    様式22HF13WK(10, rec + ix) = str(94).TrimEnd.Replace("""", "")
                '14:Ｈ０９５０３
                    様式22HF13WK(14, rec + ix) = str(95).TrimEnd.Replace("""", "")
                '18:Ｈ０９６０３
                    様式22HF13WK(18, rec + ix) = str(96).TrimEnd.Replace("""", "")
                '38:Ｈ１１３０３
                    様式22HF13WK(38, rec + ix) = str(110).TrimEnd.Replace("""", "")
                '42:Ｈ１１４０３
                    様式22HF13WK(42, rec + ix) = str(111).TrimEnd.Replace("""", "")
                '46:Ｈ１１５０３
                    様式22HF13WK(46, rec + ix) = str(112).TrimEnd.Replace("""", "")
                '50:Ｈ１１６０３
                    様式22HF13WK(50, rec + ix) = str(113).TrimEnd.Replace("""", "")
                '7:Ｈ０９３０４
                    様式22HF13WK(7, rec + ix) = str(130).TrimEnd.Replace("""", "")
                '11:Ｈ０９４０４
                    様式22HF13WK(11, rec + ix) = str(131).TrimEnd.Replace("""", "")
                '15:Ｈ０９５０４
                    様式22HF13WK(15, rec + ix) = str(132).TrimEnd.Replace("""", "")
                '19:Ｈ０９６０４
                    様式22HF13WK(19, rec + ix) = str(133).TrimEnd.Replace("""", "")
                '39:Ｈ１１３０４
                    様式22HF13WK(39, rec + ix) = str(147).TrimEnd.Replace("""", "")
                '43:Ｈ１１４０４
                    様式22HF13WK(43, rec + ix) = str(148).TrimEnd.Replace("""", "")
                '47:Ｈ１１５０４
                    様式22HF13WK(47, rec + ix) = str(149).TrimEnd.Replace("""", "")
                '51:Ｈ１１６０４
                    様式22HF13WK(51, rec + ix) = str(150).TrimEnd.Replace("""", "")
                '68:Ｈ０９３ＩT
                    様式22HF13WK(68, rec + ix) = str(166).TrimEnd.Replace("""", "")
                '69:Ｈ０９４ＩT
                    様式22HF13WK(69, rec + ix) = str(167).TrimEnd.Replace("""", "")
                '70:Ｈ０９５ＩT
                    様式22HF13WK(70, rec + ix) = str(168).TrimEnd.Replace("""", "")
                '71:Ｈ０９６ＩT
                    様式22HF13WK(71, rec + ix) = str(169).TrimEnd.Replace("""", "")
                '76:Ｈ１１３ＩT
                    様式22HF13WK(76, rec + ix) = str(182).TrimEnd.Replace("""", "")
                '77:Ｈ１１４ＩT
                    様式22HF13WK(77, rec + ix) = str(183).TrimEnd.Replace("""", "")
                '78:Ｈ１１５ＩT
                    様式22HF13WK(78, rec + ix) = str(184).TrimEnd.Replace("""", "")
                '79:Ｈ１１６ＩT
                    様式22HF13WK(79, rec + ix) = str(185).TrimEnd.Replace("""", "")
            End While
            ' An empty file gives back the record added above.
            If rec < 0 Then ReDim Preserve 様式22HF13WK(300, ix - 1)
            ' The result is True only if at least one record was read.
            MyReader.Close()
            If rec >= 0 Then
                R = True
            End If
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the method name.
            Throw New Exception("基022F13国WKIN " & ex.Message, ex)
        Finally
            ' Closes the reader here as well, so the file is released even when reading throws.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try
        Return R
    End Function
#End Region

#Region "基022F13国WK_DIV"
    ''' <summary>
    ''' 基022F13国WK_DIV
    ''' </summary>
    ''' <param name="gDIV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基022F13国WK_DIV(ByVal gDIV As String) As Boolean
        ' Stamps gDIV as the division code of every record loaded since the last stamp. For
        ' example, after file A fills columns 0 to 2 and is stamped "1", file B adds columns 3 and
        ' 4, and only those take "2". If the array is Nothing, GetLength throws and the error is
        ' rethrown with the method name prefix.
        Dim R As Boolean = False
        Try
            For i As Integer = 0 To 様式22HF13WK.GetLength(1) - 1
                ' Columns from earlier files already hold a code and keep it. Because VB treats
                ' Nothing as equal to "", a Nothing entry is stamped too.
                If 様式22HF13WK(3, i) = "" Then
                    様式22HF13WK(3, i) = gDIV
                End If
            Next
            ' True is returned whenever the loop finishes, even when no column was blank.
            R = True
        Catch ex As Exception
            Throw New Exception("基022F13国WK_DIV " & ex.Message, ex)
        End Try
        Return R
    End Function
#End Region


#Region "基022F13国入(CSV)"
    ''' <summary>
    ''' 基022F13国入(CSV)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基022F13国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        ' Writes each loaded record coded 1 into 様式22HF13 for year pﾈﾝﾄﾞ, one UPDATE per record.
        ' It returns False only when nothing has been loaded and True once the loop ends, whether
        ' or not any row was written.
        Dim R As Boolean = False
        Try
            If 様式22HF13WK Is Nothing Then
                Return False
            End If
            Dim SQL As String = ""
            For i As Integer = 0 To 様式22HF13WK.GetLength(1) - 1
                ' Scanning ends at the first column that 基022F13国WKIN never filled (row 0 is
                ' Nothing) or whose prefecture number is empty. Any columns after it are skipped.
                If 様式22HF13WK(0, i) Is Nothing OrElse 様式22HF13WK(1, i) = "" Then
                    Exit For
                End If
                ' A record is written only when ワーク参照2 returns 1 for the year, converted to an
                ' eight-digit yyyyMMdd text, and for this prefecture and insurer, and when its
                ' division code is 1. Val drops leading zeros, so "013" is passed as 13.
                ' Date.Parse throws if pﾈﾝﾄﾞ is not a date, which aborts the whole run.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF13WK(1, i)) & " AND HCD=" & Val(様式22HF13WK(2, i)), 0) = 1 And 様式22HF13WK(3, i) = 1 Then
                    Dim wHead As String = ""
                    wHead = ""

                    ' wHead is empty before the first SET item and a comma after it, so the list
                    ' is comma-separated with no leading comma.
                    SQL = ""
                    SQL &= "UPDATE 様式22HF13"
                    SQL &= "   SET "
                    ' Rows 4 to 19 feed H09301 through H09604, in four runs of four. Val turns an
                    ' empty field into 0, so a blank CSV value overwrites the column with 0 rather
                    ' than leaving it as it was.
                    SQL &= wHead & "H09301 = " & Val(様式22HF13WK(4, i))
                    wHead = ","
                    SQL &= wHead & "H09302 = " & Val(様式22HF13WK(5, i))
                    wHead = ","
                    SQL &= wHead & "H09303 = " & Val(様式22HF13WK(6, i))
                    wHead = ","
                    SQL &= wHead & "H09304 = " & Val(様式22HF13WK(7, i))
                    wHead = ","
                    SQL &= wHead & "H09401 = " & Val(様式22HF13WK(8, i))
                    wHead = ","
                    SQL &= wHead & "H09402 = " & Val(様式22HF13WK(9, i))
                    wHead = ","
                    SQL &= wHead & "H09403 = " & Val(様式22HF13WK(10, i))
                    wHead = ","
                    SQL &= wHead & "H09404 = " & Val(様式22HF13WK(11, i))
                    wHead = ","
                    SQL &= wHead & "H09501 = " & Val(様式22HF13WK(12, i))
                    wHead = ","
                    SQL &= wHead & "H09502 = " & Val(様式22HF13WK(13, i))
                    wHead = ","
                    SQL &= wHead & "H09503 = " & Val(様式22HF13WK(14, i))
                    wHead = ","
                    SQL &= wHead & "H09504 = " & Val(様式22HF13WK(15, i))
                    wHead = ","
                    SQL &= wHead & "H09601 = " & Val(様式22HF13WK(16, i))
                    wHead = ","
                    SQL &= wHead & "H09602 = " & Val(様式22HF13WK(17, i))
                    wHead = ","
                    SQL &= wHead & "H09603 = " & Val(様式22HF13WK(18, i))
                    wHead = ","
                    SQL &= wHead & "H09604 = " & Val(様式22HF13WK(19, i))
                    wHead = ","
                    ' Rows 36 to 51 feed H11301 through H11604, in the same order.
                    SQL &= wHead & "H11301 = " & Val(様式22HF13WK(36, i))
                    wHead = ","
                    SQL &= wHead & "H11302 = " & Val(様式22HF13WK(37, i))
                    wHead = ","
                    SQL &= wHead & "H11303 = " & Val(様式22HF13WK(38, i))
                    wHead = ","
                    SQL &= wHead & "H11304 = " & Val(様式22HF13WK(39, i))
                    wHead = ","
                    SQL &= wHead & "H11401 = " & Val(様式22HF13WK(40, i))
                    wHead = ","
                    SQL &= wHead & "H11402 = " & Val(様式22HF13WK(41, i))
                    wHead = ","
                    SQL &= wHead & "H11403 = " & Val(様式22HF13WK(42, i))
                    wHead = ","
                    SQL &= wHead & "H11404 = " & Val(様式22HF13WK(43, i))
                    wHead = ","
                    SQL &= wHead & "H11501 = " & Val(様式22HF13WK(44, i))
                    wHead = ","
                    SQL &= wHead & "H11502 = " & Val(様式22HF13WK(45, i))
                    wHead = ","
                    SQL &= wHead & "H11503 = " & Val(様式22HF13WK(46, i))
                    wHead = ","
                    SQL &= wHead & "H11504 = " & Val(様式22HF13WK(47, i))
                    wHead = ","
                    SQL &= wHead & "H11601 = " & Val(様式22HF13WK(48, i))
                    wHead = ","
                    SQL &= wHead & "H11602 = " & Val(様式22HF13WK(49, i))
                    wHead = ","
                    SQL &= wHead & "H11603 = " & Val(様式22HF13WK(50, i))
                    wHead = ","
                    SQL &= wHead & "H11604 = " & Val(様式22HF13WK(51, i))
                    wHead = ","
                    SQL &= wHead & "H093I = " & Val(様式22HF13WK(68, i))
                    wHead = ","
                    SQL &= wHead & "H094I = " & Val(様式22HF13WK(69, i))
                    wHead = ","
                    SQL &= wHead & "H095I = " & Val(様式22HF13WK(70, i))
                    wHead = ","
                    SQL &= wHead & "H096I = " & Val(様式22HF13WK(71, i))
                    wHead = ","
                    SQL &= wHead & "H113I = " & Val(様式22HF13WK(76, i))
                    wHead = ","
                    SQL &= wHead & "H114I = " & Val(様式22HF13WK(77, i))
                    wHead = ","
                    SQL &= wHead & "H115I = " & Val(様式22HF13WK(78, i))
                    wHead = ","
                    SQL &= wHead & "H116I = " & Val(様式22HF13WK(79, i))
                    wHead = ","
                    SQL &= " WHERE "
                    ' The year is matched against pﾈﾝﾄﾞ as given, with apostrophes doubled, not
                    ' against the yyyyMMdd form used in the check above. The prefecture and
                    ' insurer numbers are matched as numbers.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & Val(様式22HF13WK(1, i))
                    SQL &= " AND 保険者番号 = " & Val(様式22HF13WK(2, i))
                    ' One statement is run for each qualifying record, in column order. An error
                    ' thrown here stops the loop, and updates already run are not undone by this
                    ' method.
                    Dim cnt As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            R = True
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the method name.
            Throw New Exception("基022F13国入 " & ex.Message, ex)
        Finally
        End Try
        Return R
    End Function
#End Region

#Region "基022F13続国入(CSV)"
    ''' <summary>
    ''' 基022F13続国入(CSV)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基022F13続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        ' Writes the same forty values as 基022F13国入, but to 様式22HF13N and only for records coded
        ' 2. Scanning, the year check and the return values follow the same rules.
        Dim R As Boolean = False
        Try
            If 様式22HF13WK Is Nothing Then
                Return False
            End If
            Dim SQL As String = ""
            For i As Integer = 0 To 様式22HF13WK.GetLength(1) - 1
                ' Scanning stops at the first unfilled column or empty prefecture number, exactly
                ' as in 基022F13国入.
                If 様式22HF13WK(0, i) Is Nothing OrElse 様式22HF13WK(1, i) = "" Then
                    Exit For
                End If
                ' The only difference in the selection is the division code: 2 here against 1 in
                ' 基022F13国入. That is why each record is sent to only one of the two tables.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式22HF13WK(1, i)) & " AND HCD=" & Val(様式22HF13WK(2, i)), 0) = 1 And 様式22HF13WK(3, i) = 2 Then
                    Dim wHead As String = ""
                    wHead = ""

                    SQL = ""
                    ' Apart from the table name, the SET list, the row-to-column mapping and the
                    ' WHERE keys are identical to 基022F13国入. A change to the mapping must be made
                    ' in both methods.
                    SQL &= "UPDATE 様式22HF13N"
                    SQL &= "   SET "
                    SQL &= wHead & "H09301 = " & Val(様式22HF13WK(4, i))
                    wHead = ","
                    SQL &= wHead & "H09302 = " & Val(様式22HF13WK(5, i))
                    wHead = ","
                    SQL &= wHead & "H09303 = " & Val(様式22HF13WK(6, i))
                    wHead = ","
                    SQL &= wHead & "H09304 = " & Val(様式22HF13WK(7, i))
                    wHead = ","
                    SQL &= wHead & "H09401 = " & Val(様式22HF13WK(8, i))
                    wHead = ","
                    SQL &= wHead & "H09402 = " & Val(様式22HF13WK(9, i))
                    wHead = ","
                    SQL &= wHead & "H09403 = " & Val(様式22HF13WK(10, i))
                    wHead = ","
                    SQL &= wHead & "H09404 = " & Val(様式22HF13WK(11, i))
                    wHead = ","
                    SQL &= wHead & "H09501 = " & Val(様式22HF13WK(12, i))
                    wHead = ","
                    SQL &= wHead & "H09502 = " & Val(様式22HF13WK(13, i))
                    wHead = ","
                    SQL &= wHead & "H09503 = " & Val(様式22HF13WK(14, i))
                    wHead = ","
                    SQL &= wHead & "H09504 = " & Val(様式22HF13WK(15, i))
                    wHead = ","
                    SQL &= wHead & "H09601 = " & Val(様式22HF13WK(16, i))
                    wHead = ","
                    SQL &= wHead & "H09602 = " & Val(様式22HF13WK(17, i))
                    wHead = ","
                    SQL &= wHead & "H09603 = " & Val(様式22HF13WK(18, i))
                    wHead = ","
                    SQL &= wHead & "H09604 = " & Val(様式22HF13WK(19, i))
                    wHead = ","
                    SQL &= wHead & "H11301 = " & Val(様式22HF13WK(36, i))
                    wHead = ","
                    SQL &= wHead & "H11302 = " & Val(様式22HF13WK(37, i))
                    wHead = ","
                    SQL &= wHead & "H11303 = " & Val(様式22HF13WK(38, i))
                    wHead = ","
                    SQL &= wHead & "H11304 = " & Val(様式22HF13WK(39, i))
                    wHead = ","
                    SQL &= wHead & "H11401 = " & Val(様式22HF13WK(40, i))
                    wHead = ","
                    SQL &= wHead & "H11402 = " & Val(様式22HF13WK(41, i))
                    wHead = ","
                    SQL &= wHead & "H11403 = " & Val(様式22HF13WK(42, i))
                    wHead = ","
                    SQL &= wHead & "H11404 = " & Val(様式22HF13WK(43, i))
                    wHead = ","
                    SQL &= wHead & "H11501 = " & Val(様式22HF13WK(44, i))
                    wHead = ","
                    SQL &= wHead & "H11502 = " & Val(様式22HF13WK(45, i))
                    wHead = ","
                    SQL &= wHead & "H11503 = " & Val(様式22HF13WK(46, i))
                    wHead = ","
                    SQL &= wHead & "H11504 = " & Val(様式22HF13WK(47, i))
                    wHead = ","
                    SQL &= wHead & "H11601 = " & Val(様式22HF13WK(48, i))
                    wHead = ","
                    SQL &= wHead & "H11602 = " & Val(様式22HF13WK(49, i))
                    wHead = ","
                    SQL &= wHead & "H11603 = " & Val(様式22HF13WK(50, i))
                    wHead = ","
                    SQL &= wHead & "H11604 = " & Val(様式22HF13WK(51, i))
                    wHead = ","
                    SQL &= wHead & "H093I = " & Val(様式22HF13WK(68, i))
                    wHead = ","
                    SQL &= wHead & "H094I = " & Val(様式22HF13WK(69, i))
                    wHead = ","
                    SQL &= wHead & "H095I = " & Val(様式22HF13WK(70, i))
                    wHead = ","
                    SQL &= wHead & "H096I = " & Val(様式22HF13WK(71, i))
                    wHead = ","
                    SQL &= wHead & "H113I = " & Val(様式22HF13WK(76, i))
                    wHead = ","
                    SQL &= wHead & "H114I = " & Val(様式22HF13WK(77, i))
                    wHead = ","
                    SQL &= wHead & "H115I = " & Val(様式22HF13WK(78, i))
                    wHead = ","
                    SQL &= wHead & "H116I = " & Val(様式22HF13WK(79, i))
                    wHead = ","
                    SQL &= " WHERE "
                    ' The year is matched as the raw pﾈﾝﾄﾞ text with apostrophes doubled, and the
                    ' prefecture and insurer numbers are matched as numbers.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & Val(様式22HF13WK(1, i))
                    SQL &= " AND 保険者番号 = " & Val(様式22HF13WK(2, i))
                    ' One statement is run for each record that passes the check.
                    Dim cnt As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            ' True is returned even when no record was coded 2 or none passed the check.
            R = True
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the method name.
            Throw New Exception("基022F13続国入 " & ex.Message, ex)
        Finally
        End Try
        Return R
    End Function
#End Region

End Class
