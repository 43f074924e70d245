' Exports rows of the 基盤安定表計 table to a Shift_JIS CSV file, and reads Shift_JIS CSV records back
' into the two-dimensional string array 基盤安定表WK. 基FD安計国 queries the rows for one year, one
' prefecture number and 保険者番号 0. It appends one comma-separated line per row to the target file
' and updates the counters OUTCNT and CHKCNT. 基安定国WKIN parses a CSV file and appends each record
' as a new column of 基盤安定表WK, putting fields into fixed slots, so repeated calls accumulate
' records from several files. The two methods share no fields, and each rethrows failures wrapped
' in an exception whose message starts with its own name.
Imports System.Math
Imports System.Data.Odbc
Imports System.Text
Imports System.IO.Compression

Partial Public Class FPDCLASSck


#Region "基FD安計国"
    ''' <summary>
    ''' Returns True once every matching row has been written; a failure inside the Try is rethrown
    ''' wrapped, so callers get an exception rather than False. pPATH is opened for appending, so
    ''' calls for several prefectures can accumulate lines in one file.
    ''' </summary>
    Public Function 基FD安計国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MYDR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim sTBF As String = ""
        Dim fio As System.IO.StreamWriter
        Dim fexist As Boolean = False
        '
        sql = "select "
        ' Every column gets a tb1_ alias so the read loop can fetch it by name; for that reason
        ' the select order does not need to match the order in which values are written.
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.件数0101 As tb1_件数0101"
        sql &= ",tb1.件数0102 As tb1_件数0102"
        sql &= ",tb1.件数0103 As tb1_件数0103"
        sql &= ",tb1.件数0104 As tb1_件数0104"
        sql &= ",tb1.件数0105 As tb1_件数0105"
        sql &= ",tb1.件数0106 As tb1_件数0106"
        sql &= ",tb1.件数0107 As tb1_件数0107"
        sql &= ",tb1.件数0108 As tb1_件数0108"
        sql &= ",tb1.件数0109 As tb1_件数0109"
        sql &= ",tb1.件数0110 As tb1_件数0110"
        sql &= ",tb1.件数0111 As tb1_件数0111"
        sql &= ",tb1.件数0112 As tb1_件数0112"
        sql &= ",tb1.X0401 As tb1_X0401"
        sql &= ",tb1.X0501 As tb1_X0501"
        sql &= ",tb1.X0601 As tb1_X0601"
        sql &= ",tb1.X0701 As tb1_X0701"
        sql &= ",tb1.X0801 As tb1_X0801"
        sql &= ",tb1.X0901 As tb1_X0901"
        sql &= ",tb1.X0402 As tb1_X0402"
        sql &= ",tb1.X0502 As tb1_X0502"
        sql &= ",tb1.X0602 As tb1_X0602"
        sql &= ",tb1.X0702 As tb1_X0702"
        sql &= ",tb1.X0802 As tb1_X0802"
        sql &= ",tb1.X0902 As tb1_X0902"
        sql &= ",tb1.X0403 As tb1_X0403"
        sql &= ",tb1.X0503 As tb1_X0503"
        sql &= ",tb1.X0603 As tb1_X0603"
        sql &= ",tb1.X0703 As tb1_X0703"
        sql &= ",tb1.X0803 As tb1_X0803"
        sql &= ",tb1.X0903 As tb1_X0903"
        sql &= ",tb1.X10 As tb1_X10"
        sql &= ",tb1.X0404 As tb1_X0404"
        sql &= ",tb1.X0504 As tb1_X0504"
        sql &= ",tb1.X0604 As tb1_X0604"
        sql &= ",tb1.X0704 As tb1_X0704"
        sql &= ",tb1.X0804 As tb1_X0804"
        sql &= ",tb1.X0904 As tb1_X0904"
        sql &= ",tb1.X0405 As tb1_X0405"
        sql &= ",tb1.X0505 As tb1_X0505"
        sql &= ",tb1.X0605 As tb1_X0605"
        sql &= ",tb1.X0705 As tb1_X0705"
        sql &= ",tb1.X0805 As tb1_X0805"
        sql &= ",tb1.X0905 As tb1_X0905"
        sql &= ",tb1.X0406 As tb1_X0406"
        sql &= ",tb1.X0506 As tb1_X0506"
        sql &= ",tb1.X0606 As tb1_X0606"
        sql &= ",tb1.X0706 As tb1_X0706"
        sql &= ",tb1.X0806 As tb1_X0806"
        sql &= ",tb1.X0906 As tb1_X0906"
        sql &= ",tb1.X04_7 As tb1_X04_7"
        sql &= ",tb1.X05_7 As tb1_X05_7"
        sql &= ",tb1.X06_7 As tb1_X06_7"
        sql &= ",tb1.X07_7 As tb1_X07_7"
        sql &= ",tb1.X08_7 As tb1_X08_7"
        sql &= ",tb1.X09_7 As tb1_X09_7"
        sql &= ",tb1.X04_8 As tb1_X04_8"
        sql &= ",tb1.X05_8 As tb1_X05_8"
        sql &= ",tb1.X06_8 As tb1_X06_8"
        sql &= ",tb1.X07_8 As tb1_X07_8"
        sql &= ",tb1.X08_8 As tb1_X08_8"
        sql &= ",tb1.X09_8 As tb1_X09_8"
        '
        sql &= " from 基盤安定表計 As tb1 "
        ' The year is compared as text with apostrophes doubled, while the prefecture number
        ' passes through Val, so "13" becomes 13 and non-numeric input such as "ab" becomes 0
        ' instead of breaking the statement.
        sql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
                & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and   tb1.保険者番号=0 "
        ' The sort fixes the order in which lines appear in the file.
        sql &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD安計国 = False

        ' Code page 932 is Shift_JIS, and passing True to the StreamWriter appends to an existing
        ' file instead of overwriting it.
        Dim oSjisEnc As Encoding = Encoding.GetEncoding(932)
        fio = New System.IO.StreamWriter(pPATH, True, oSjisEnc)
        ' fexist records that the writer is still open, so Finally closes it only when an
        ' exception skipped the normal Close below.
        fexist = True '2021/03/11 CHANGE STA

        Try

            ' OUTCNT is reset before the query so the empty-file check in Finally counts only this
            ' call's lines, even when an exception ends the loop early.
            OUTCNT = 0
            MYDR = DBC.ExecuteSql2(sql)
            If MYDR.HasRows Then
                Do While MYDR.Read


                    ' pﾈﾝﾄﾞ must convert to a Date; a string that does not parse throws here and
                    ' is rethrown by the Catch. The two-digit year goes through Val and the "00"
                    ' format so it keeps its leading zero: 2005 gives "05" and 2021 gives "21".
                    Dim DWK As Date = pﾈﾝﾄﾞ
                    sTBF = ""
                    sTBF &= (Val(DWK.ToString("yy"))).ToString("00")
                    ' The prefecture number is padded to two digits, so 7 becomes "07", and a
                    ' literal 0 follows it in line with the 保険者番号=0 filter.
                    sTBF &= "," & (Val(MYDR("tb1_都道府県番号"))).ToString("00")
                    sTBF &= "," & 0
                    ' Each value passes through Val and is therefore written as a plain number.
                    sTBF &= "," & Val(MYDR("tb1_件数0101"))
                    sTBF &= "," & Val(MYDR("tb1_件数0102"))
                    sTBF &= "," & Val(MYDR("tb1_件数0103"))
                    sTBF &= "," & Val(MYDR("tb1_件数0104"))
                    sTBF &= "," & Val(MYDR("tb1_件数0105"))
                    sTBF &= "," & Val(MYDR("tb1_件数0106"))
                    sTBF &= "," & Val(MYDR("tb1_件数0107"))
                    sTBF &= "," & Val(MYDR("tb1_件数0108"))
                    sTBF &= "," & Val(MYDR("tb1_件数0109"))
                    sTBF &= "," & Val(MYDR("tb1_件数0110"))
                    sTBF &= "," & Val(MYDR("tb1_件数0111"))
                    sTBF &= "," & Val(MYDR("tb1_件数0112"))
                    sTBF &= "," & Val(MYDR("tb1_X0401"))
                    sTBF &= "," & Val(MYDR("tb1_X0501"))
                    sTBF &= "," & Val(MYDR("tb1_X0601"))
                    sTBF &= "," & Val(MYDR("tb1_X0701"))
                    sTBF &= "," & Val(MYDR("tb1_X0801"))
                    sTBF &= "," & Val(MYDR("tb1_X0901"))
                    sTBF &= "," & Val(MYDR("tb1_X0402"))
                    sTBF &= "," & Val(MYDR("tb1_X0502"))
                    sTBF &= "," & Val(MYDR("tb1_X0602"))
                    sTBF &= "," & Val(MYDR("tb1_X0702"))
                    sTBF &= "," & Val(MYDR("tb1_X0802"))
                    sTBF &= "," & Val(MYDR("tb1_X0902"))
                    sTBF &= "," & Val(MYDR("tb1_X0403"))
                    sTBF &= "," & Val(MYDR("tb1_X0503"))
                    sTBF &= "," & Val(MYDR("tb1_X0603"))
                    sTBF &= "," & Val(MYDR("tb1_X0703"))
                    sTBF &= "," & Val(MYDR("tb1_X0803"))
                    sTBF &= "," & Val(MYDR("tb1_X0903"))
                    ' In the output, the _7 group comes before X10 and X10 sits between the 03 and
                    ' 04 groups, unlike the select list. Each line holds 64 values: year,
                    ' prefecture, 0, 12 counts and 49 X columns.
                    sTBF &= "," & Val(MYDR("tb1_X04_7"))
                    sTBF &= "," & Val(MYDR("tb1_X05_7"))
                    sTBF &= "," & Val(MYDR("tb1_X06_7"))
                    sTBF &= "," & Val(MYDR("tb1_X07_7"))
                    sTBF &= "," & Val(MYDR("tb1_X08_7"))
                    sTBF &= "," & Val(MYDR("tb1_X09_7"))
                    sTBF &= "," & Val(MYDR("tb1_X10"))
                    sTBF &= "," & Val(MYDR("tb1_X0404"))
                    sTBF &= "," & Val(MYDR("tb1_X0504"))
                    sTBF &= "," & Val(MYDR("tb1_X0604"))
                    sTBF &= "," & Val(MYDR("tb1_X0704"))
                    sTBF &= "," & Val(MYDR("tb1_X0804"))
                    sTBF &= "," & Val(MYDR("tb1_X0904"))
                    sTBF &= "," & Val(MYDR("tb1_X0405"))
                    sTBF &= "," & Val(MYDR("tb1_X0505"))
                    sTBF &= "," & Val(MYDR("tb1_X0605"))
                    sTBF &= "," & Val(MYDR("tb1_X0705"))
                    sTBF &= "," & Val(MYDR("tb1_X0805"))
                    sTBF &= "," & Val(MYDR("tb1_X0905"))
                    sTBF &= "," & Val(MYDR("tb1_X0406"))
                    sTBF &= "," & Val(MYDR("tb1_X0506"))
                    sTBF &= "," & Val(MYDR("tb1_X0606"))
                    sTBF &= "," & Val(MYDR("tb1_X0706"))
                    sTBF &= "," & Val(MYDR("tb1_X0806"))
                    sTBF &= "," & Val(MYDR("tb1_X0906"))
                    sTBF &= "," & Val(MYDR("tb1_X04_8"))
                    sTBF &= "," & Val(MYDR("tb1_X05_8"))
                    sTBF &= "," & Val(MYDR("tb1_X06_8"))
                    sTBF &= "," & Val(MYDR("tb1_X07_8"))
                    sTBF &= "," & Val(MYDR("tb1_X08_8"))
                    sTBF &= "," & Val(MYDR("tb1_X09_8"))
                    fio.WriteLine(CNM_CUT(sTBF))
                    ' OUTCNT counts only the lines written by this call; Finally uses it to decide
                    ' between deleting the file and adding to CHKCNT.
                    OUTCNT += 1
                Loop
            End If
            ' Closing flushes the written lines, and clearing fexist afterwards keeps Finally from
            ' closing the writer a second time.
            fio.Close()
            fexist = False '2021/03/11 CHANGE END
            基FD安計国 = True
            Return 基FD安計国
        Catch ex As Exception
            ' The caught exception stays attached as InnerException, and its message gets the
            ' method name as a prefix.
            Throw New Exception("基FD安計国 " & ex.Message, ex)
        Finally
            If fexist = True Then fio.Close() '2021/03/11 CHANGE
            ' The writer opens in append mode, so when this call writes no line the file is
            ' deleted only while it is empty, keeping any lines that earlier calls appended to it.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Whenever the file is kept, this call's line count is added to the running total
                ' CHKCNT; a call that wrote nothing adds 0.
                CHKCNT += OUTCNT
            End If
            ' The data reader is released last, on both the success path and the exception path;
            ' it is still Nothing if the query itself failed.
            If MYDR IsNot Nothing Then MYDR.Dispose()
        End Try
    End Function
#End Region

    '基盤安定表取り込み国保
    Public Function 基安定国WKIN(ByVal gFILE As String) As Boolean
        ' Returns False when gFILE does not exist and True when at least one record was read. When
        ' the file holds no records, control reaches End Function and the Boolean default False is
        ' returned. Records from earlier calls stay ahead of the new ones in the array.
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try

            If System.IO.File.Exists(gFILE) = False Then
                Return False
            End If
            ' CNT starts at -1 so the first record gives 0 and CNT + COL addresses the column
            ' reserved for it; after the loop, CNT >= 0 means at least one record was read.
            Dim CNT As Integer = -1
            Dim COL As Integer = 0
            Dim oSjisEnc As Encoding = Encoding.GetEncoding(932)
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, oSjisEnc)

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            Dim currentRow As String()
            Dim currentField As String()
            ' ReDim Preserve can only change the last dimension, so the 301 field slots (0 to 300)
            ' form the first dimension and records grow along the second. A new array starts with
            ' column 0. An existing one gains one empty column and COL points at it: 3 stored
            ' records give 4 columns and COL = 3. This column is added even when the file turns
            ' out to hold no records.
            If 基盤安定表WK Is Nothing = True Then
                ReDim 基盤安定表WK(300, 0)
                COL = 0
            Else
                ReDim Preserve 基盤安定表WK(300, 基盤安定表WK.GetLength(1))
                COL = 基盤安定表WK.GetLength(1) - 1
            End If

            Do While Not MyReader.EndOfData
                currentRow = MyReader.ReadFields()

                currentField = Nothing
                ' New String(500) allocates indexes 0 to 500, and the loop fills 0 to 499. Missing
                ' trailing fields become empty strings, so a short record still maps without an
                ' index error. Commas, apostrophes and semicolons are stripped here; double quotes
                ' are removed later.
                currentField = New String(500) {}
                For i As Integer = 0 To 499 Step 1
                    If i <= currentRow.Length - 1 Then
                        currentField(i) = currentRow(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        currentField(i) = ""
                    End If
                Next i


                CNT = CNT + 1
                ' Only records after the first one add a column, because the first uses the column
                ' prepared before the loop. Continuing the example, the second record grows the
                ' array to 5 columns and lands in column 4.
                If (CNT > 0) Then
                    ReDim Preserve 基盤安定表WK(300, 基盤安定表WK.GetLength(1))
                End If
                ' Each slot of the column is first set to "", so unmapped slots read as empty
                ' rather than Nothing; these include 0, 7 to 9, 13 to 15 and everything above 66.
                ' Field 0 is never stored, and fields 1 to 4 go to slots 1 to 4. Six groups are
                ' interleaved on a stride of 6: fields 5 to 11 start at slot 10, 12 to 19 at 5, 20
                ' to 27 at 6, 37 to 42 at 19, 43 to 48 at 20, and 49 to 54 at 21. For example,
                ' field 13 lands in slot 11. Fields 28 to 35 go to 53 to 60, field 36 to 52, and
                ' fields 55 to 60 to 61 to 66.
                For x As Integer = 0 To 基盤安定表WK.GetLength(0) - 1
                    基盤安定表WK(x, CNT + COL) = ""
                Next
                基盤安定表WK(1, CNT + COL) = currentField(1).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(2, CNT + COL) = currentField(2).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(3, CNT + COL) = currentField(3).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(4, CNT + COL) = currentField(4).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(10, CNT + COL) = currentField(5).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(16, CNT + COL) = currentField(6).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(22, CNT + COL) = currentField(7).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(28, CNT + COL) = currentField(8).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(34, CNT + COL) = currentField(9).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(40, CNT + COL) = currentField(10).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(46, CNT + COL) = currentField(11).TrimEnd().Replace("""", "")  '基盤安定表サイズ１
                基盤安定表WK(5, CNT + COL) = currentField(12).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(11, CNT + COL) = currentField(13).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(17, CNT + COL) = currentField(14).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(23, CNT + COL) = currentField(15).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(29, CNT + COL) = currentField(16).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(35, CNT + COL) = currentField(17).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(41, CNT + COL) = currentField(18).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(47, CNT + COL) = currentField(19).TrimEnd().Replace("""", "")  '基盤安定表サイズ２
                基盤安定表WK(6, CNT + COL) = currentField(20).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(12, CNT + COL) = currentField(21).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(18, CNT + COL) = currentField(22).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(24, CNT + COL) = currentField(23).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(30, CNT + COL) = currentField(24).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(36, CNT + COL) = currentField(25).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(42, CNT + COL) = currentField(26).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(48, CNT + COL) = currentField(27).TrimEnd().Replace("""", "")  '基盤安定表サイズ３
                基盤安定表WK(53, CNT + COL) = currentField(28).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(54, CNT + COL) = currentField(29).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(55, CNT + COL) = currentField(30).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(56, CNT + COL) = currentField(31).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(57, CNT + COL) = currentField(32).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(58, CNT + COL) = currentField(33).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(59, CNT + COL) = currentField(34).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(60, CNT + COL) = currentField(35).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(52, CNT + COL) = currentField(36).TrimEnd().Replace("""", "")  '基盤安定表債権額
                基盤安定表WK(19, CNT + COL) = currentField(37).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(25, CNT + COL) = currentField(38).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(31, CNT + COL) = currentField(39).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(37, CNT + COL) = currentField(40).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(43, CNT + COL) = currentField(41).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(49, CNT + COL) = currentField(42).TrimEnd().Replace("""", "")  '基盤安定表一調委目的額
                基盤安定表WK(20, CNT + COL) = currentField(43).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(26, CNT + COL) = currentField(44).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(32, CNT + COL) = currentField(45).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(38, CNT + COL) = currentField(46).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(44, CNT + COL) = currentField(47).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(50, CNT + COL) = currentField(48).TrimEnd().Replace("""", "")  '基盤安定表認定額等
                基盤安定表WK(21, CNT + COL) = currentField(49).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(27, CNT + COL) = currentField(50).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(33, CNT + COL) = currentField(51).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(39, CNT + COL) = currentField(52).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(45, CNT + COL) = currentField(53).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(51, CNT + COL) = currentField(54).TrimEnd().Replace("""", "")  '基盤安定表一部調整額等
                基盤安定表WK(61, CNT + COL) = currentField(55).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
                基盤安定表WK(62, CNT + COL) = currentField(56).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
                基盤安定表WK(63, CNT + COL) = currentField(57).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
                基盤安定表WK(64, CNT + COL) = currentField(58).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
                基盤安定表WK(65, CNT + COL) = currentField(59).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
                基盤安定表WK(66, CNT + COL) = currentField(60).TrimEnd().Replace("""", "")  '基盤安定表高医・清掃・料金徴収
            Loop
            ' Finally closes the parser again on every path, so it is also released when an
            ' exception stops the loop partway through the file.
            MyReader.Close()
            If CNT >= 0 Then
                Return True
            End If
        Catch ex As Exception

            ' Errors such as a malformed line reported by ReadFields are rethrown with the method
            ' name as a prefix and the caught exception kept as InnerException.
            Throw New Exception("基安定国WKIN " & ex.Message, ex)
        Finally
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try
    End Function


End Class
