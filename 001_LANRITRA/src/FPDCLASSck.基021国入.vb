' Copies each filled column of the shared two-dimensional work array 様式2HWK into the table 様式2H,
' one UPDATE per column. For each column it first checks the CONTL work data through ワーク参照2 and
' writes only when that lookup returns 1. Row 0 of a column marks it as in use, rows 1 and 2 give
' the two key numbers, and most other rows hold one numeric field each. 様式2HWK must be filled
' before this is called; if it is Nothing the method returns False and writes nothing.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used in two forms: parsed as a date for the CONTL lookup, and as its raw text for
    ''' the 年度 key of the UPDATE. It returns True once every filled column has been handled, and
    ''' False only when there is no work array.
    ''' </summary>
    Public Function 基021国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim rc As Boolean = False
        Dim SQL As String
        Dim pBIKOU As String
        Dim wRET As Integer
        Try
            ' Without a work array there is nothing to copy, so the method leaves early with rc
            ' still False.
            If 様式2HWK Is Nothing Then
                rc = False
                Exit Function
            End If

            Dim i As Integer

            SQL = ""
            ' Dimension 1 indexes the records (columns) and dimension 0 indexes fields, so
            ' GetLength(1) is the number of records. For example, if GetLength(1) is 3 and column
            ' 1 has an empty key in row 1, only column 0 is processed.
            For i = 0 To 様式2HWK.GetLength(1) - 1
                ' Filled columns are assumed to be packed at the front. The first column whose
                ' marker is Nothing, or whose first key is empty, ends the whole loop, so later
                ' columns are never examined.
                If 様式2HWK(0, i) Is Nothing Then Exit For
                If 様式2HWK(1, i) = "" Then Exit For
                Dim n As String = 様式2HWK(0, i)
                ' Date.Parse throws on text it cannot read as a date, and the Catch below reports
                ' that. The ToString("yyyyMMdd") form gives eight digits with no separators. Val
                ' turns the key text into a number, so "013" becomes 13 and any leading zeros are
                ' dropped. Any result other than 1 skips this column silently.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式2HWK(1, i)) & " AND HCD=" & Val(様式2HWK(2, i)), 0) = 1 Then

                    pBIKOU = ""

                    pBIKOU = ""
                    SQL = ""
                    ' pBIKOU holds the separator: empty before the first SET item and "," after
                    ' it. Every value goes through Val, so empty or non-numeric text is written as
                    ' 0, and text such as "12abc" is written as 12.
                    SQL = SQL & "UPDATE 様式2H"

                    SQL = SQL & "   SET "
                    SQL = SQL & pBIKOU & "H011 = " & Val(様式2HWK(3, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H012 = " & Val(様式2HWK(4, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H013 = " & Val(様式2HWK(5, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H014 = " & Val(様式2HWK(6, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H015 = " & Val(様式2HWK(7, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H016 = " & Val(様式2HWK(8, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H013A = " & Val(様式2HWK(9, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H014A = " & Val(様式2HWK(10, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H015A = " & Val(様式2HWK(11, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H016A = " & Val(様式2HWK(12, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H013B = " & Val(様式2HWK(13, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H014B = " & Val(様式2HWK(14, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H015B = " & Val(様式2HWK(15, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H016B = " & Val(様式2HWK(16, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H017 = " & Val(様式2HWK(17, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H018 = " & Val(様式2HWK(18, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H019 = " & Val(様式2HWK(19, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H020 = " & Val(様式2HWK(20, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H022 = " & Val(様式2HWK(22, i))
                    pBIKOU = ","
                    ' The source rows do not follow the column numbers. H041 reads row 57, and it
                    ' is placed among the H02x items. Keep the row index when moving or adding a
                    ' SET item; the order of the items themselves does not affect the result.
                    SQL = SQL & pBIKOU & "H041 = " & Val(様式2HWK(57, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H023 = " & Val(様式2HWK(23, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H024 = " & Val(様式2HWK(24, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H025 = " & Val(様式2HWK(25, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H026 = " & Val(様式2HWK(26, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H023A = " & Val(様式2HWK(27, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H024A = " & Val(様式2HWK(28, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H025A = " & Val(様式2HWK(29, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H026A = " & Val(様式2HWK(30, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H023B = " & Val(様式2HWK(31, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H024B = " & Val(様式2HWK(32, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H025B = " & Val(様式2HWK(33, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H026B = " & Val(様式2HWK(34, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H027 = " & Val(様式2HWK(35, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H028 = " & Val(様式2HWK(36, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H029 = " & Val(様式2HWK(37, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H030 = " & Val(様式2HWK(38, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H056 = " & Val(様式2HWK(79, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H057 = " & Val(様式2HWK(80, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H058 = " & Val(様式2HWK(81, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H059 = " & Val(様式2HWK(82, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H060 = " & Val(様式2HWK(83, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H071 = " & Val(様式2HWK(94, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H078 = " & Val(様式2HWK(101, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H079 = " & Val(様式2HWK(102, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H080 = " & Val(様式2HWK(103, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H081 = " & Val(様式2HWK(104, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H088 = " & Val(様式2HWK(111, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H089 = " & Val(様式2HWK(112, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H090 = " & Val(様式2HWK(113, i))
                    pBIKOU = ","
                    ' From here the A and B variants read interleaved rows. H081A and H081B read
                    ' 114 and 115, and H088A, H088B, H089A, H089B, H090A, H090B read 122 through
                    ' 127 alternately. Rows 116 to 121 are not read by this statement.
                    SQL = SQL & pBIKOU & "H081A = " & Val(様式2HWK(114, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H088A = " & Val(様式2HWK(122, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H089A = " & Val(様式2HWK(124, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H090A = " & Val(様式2HWK(126, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H081B = " & Val(様式2HWK(115, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H088B = " & Val(様式2HWK(123, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H089B = " & Val(様式2HWK(125, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H090B = " & Val(様式2HWK(127, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H091 = " & Val(様式2HWK(128, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H092 = " & Val(様式2HWK(129, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H092A = " & Val(様式2HWK(130, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H092B = " & Val(様式2HWK(131, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H093 = " & Val(様式2HWK(132, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H094 = " & Val(様式2HWK(133, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H095 = " & Val(様式2HWK(134, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H095A = " & Val(様式2HWK(135, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H095B = " & Val(様式2HWK(136, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H096 = " & Val(様式2HWK(137, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H097 = " & Val(様式2HWK(138, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H098 = " & Val(様式2HWK(139, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H098A = " & Val(様式2HWK(140, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H098B = " & Val(様式2HWK(141, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H099 = " & Val(様式2HWK(142, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "H100 = " & Val(様式2HWK(143, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A111 = " & Val(様式2HWK(163, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A112 = " & Val(様式2HWK(164, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A112A = " & Val(様式2HWK(165, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A112B = " & Val(様式2HWK(166, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A113 = " & Val(様式2HWK(167, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A114 = " & Val(様式2HWK(168, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A115 = " & Val(様式2HWK(169, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A115A = " & Val(様式2HWK(170, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A115B = " & Val(様式2HWK(171, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A116 = " & Val(様式2HWK(172, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A117 = " & Val(様式2HWK(173, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A118 = " & Val(様式2HWK(174, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A118A = " & Val(様式2HWK(175, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A118B = " & Val(様式2HWK(176, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A119 = " & Val(様式2HWK(177, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "A120 = " & Val(様式2HWK(178, i))
                    pBIKOU = ","
                    ' The three input flag columns come from rows 195 to 197, the highest rows
                    ' this method reads. The work array therefore needs at least 198 rows in
                    ' dimension 0, or the indexing throws.
                    SQL = SQL & pBIKOU & "入力フラグ = " & Val(様式2HWK(195, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "入力フラグ２ = " & Val(様式2HWK(196, i))
                    pBIKOU = ","
                    SQL = SQL & pBIKOU & "入力フラグ３ = " & Val(様式2HWK(197, i))
                    pBIKOU = ","
                    ' " WHERE " is added directly and not through pBIKOU, so the comma left in
                    ' pBIKOU after the last SET item never reaches the SQL.
                    SQL = SQL & " WHERE "
                    ' Doubling each single quote keeps the year text inside its SQL string
                    ' literal. This key uses pﾈﾝﾄﾞ as given, not the yyyyMMdd form passed to the
                    ' CONTL lookup.
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The prefecture and insurer keys go through the same Val conversion as in the
                    ' lookup, so both statements match on the same numeric values.
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式2HWK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式2HWK(2, i))

                    ' Each matching column is written at once, one statement at a time. If a later
                    ' column fails, the columns already written are not undone here. The return
                    ' value is stored in wRET but does not affect rc.
                    wRET = DBC.ExecuteSql5(SQL)
                End If
            Next i

            ' rc becomes True only after the loop ends without an exception, whether or not any
            ' column passed the lookup or any UPDATE ran.
            rc = True

        Catch ex As Exception
            ' Any failure (date parsing, array indexing, the lookup or the SQL) is thrown again
            ' with the method name put before the message. The original exception is kept as the
            ' inner exception, so the caller never gets False for an error.
            Throw New Exception("基021国入 " & ex.Message, ex)
        End Try
        Return rc
    End Function
End Class
