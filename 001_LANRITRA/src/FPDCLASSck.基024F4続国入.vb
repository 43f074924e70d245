' Writes records from the shared two-dimensional work array 様式24HF04WK back into the 様式24HF04N
' table, one UPDATE per record column. Each array column is a record. Rows 1 and 2 hold the
' prefecture and insurer numbers, which serve both as the CONTL lookup filter and as the UPDATE
' key. Row 3 is a flag, and rows from 4 on hold the values. A record is written only when ワーク参照2
' returns 1 for its CONTL entry and the flag equals 2. SQL is built by string concatenation, run
' through DBC.ExecuteSql5, and any failure is rethrown with the method name prefixed.
Option Strict Off
Option Explicit On

Partial Public Class FPDCLASSck

#Region "メンバー"

#End Region
    ''' <summary>
    ''' pﾈﾝﾄﾞ must be parseable by Date.Parse because it feeds the CONTL lookup. The same raw string
    ''' is the 年度 key of the UPDATE. The function returns False only when the work array is absent,
    ''' and True otherwise, even if no record matched.
    ''' </summary>
    Public Function 基024F4続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim strSQL As String
        Dim cn As String
        Dim s As String
        Dim i As Integer
        Try
            If 様式24HF04WK Is Nothing Then
                Return False
            End If
            strSQL = ""
            ' GetLength(1) counts record columns, while the first dimension indexes fields within
            ' a record.
            For x As Integer = 0 To 様式24HF04WK.GetLength(1) - 1
                ' The loop stops at the first column whose row 0 is Nothing or whose row 1 is
                ' empty, so only records packed contiguously from column 0 are processed.
                If 様式24HF04WK(0, x) Is Nothing OrElse 様式24HF04WK(1, x) = "" Then
                    Exit For
                End If
                s = 様式24HF04WK(0, x)
                ' The year in the lookup is formatted as yyyyMMdd, so "2024/04/01" becomes
                ' NENDO='20240401'. Because And is not short-circuiting, the CONTL lookup runs for
                ' every record even when row 3 is not 2.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF04WK(1, x)) & " AND HCD=" & Val(様式24HF04WK(2, x)), 0) = 1 And 様式24HF04WK(3, x) = 2 Then

                    ' cn is the separator: empty before the first SET item and "," after every
                    ' item, so the list gets no leading comma. s is reused as the SQL buffer,
                    ' discarding the row 0 value read above.
                    cn = ""
                    cn = ""
                    s = ""
                    s = s & "UPDATE 様式24HF04N"
                    s = s & "   SET "
                    ' First block: a text column from row 4, with single quotes doubled to keep
                    ' the literal intact. It is followed by 13 numeric columns from rows 5 to 17,
                    ' passed through Val so that "13A" becomes 13 and "" becomes 0 instead of
                    ' breaking the SQL.
                    s = s & cn & "H01001 = '" & Replace(様式24HF04WK(4, x), "'", "''") & "'" : cn = ","
                    s = s & cn & "H09101 = " & Val(様式24HF04WK(5, x)) : cn = ","
                    s = s & cn & "H21101 = " & Val(様式24HF04WK(6, x)) : cn = ","
                    s = s & cn & "H09201 = " & Val(様式24HF04WK(7, x)) : cn = ","
                    s = s & cn & "H09301 = " & Val(様式24HF04WK(8, x)) : cn = ","
                    s = s & cn & "H09401 = " & Val(様式24HF04WK(9, x)) : cn = ","
                    s = s & cn & "H21201 = " & Val(様式24HF04WK(10, x)) : cn = ","
                    s = s & cn & "H09501 = " & Val(様式24HF04WK(11, x)) : cn = ","
                    s = s & cn & "H09601 = " & Val(様式24HF04WK(12, x)) : cn = ","
                    s = s & cn & "H09701 = " & Val(様式24HF04WK(13, x)) : cn = ","
                    s = s & cn & "H21301 = " & Val(様式24HF04WK(14, x)) : cn = ","
                    s = s & cn & "H09801 = " & Val(様式24HF04WK(15, x)) : cn = ","
                    s = s & cn & "H09901 = " & Val(様式24HF04WK(16, x)) : cn = ","
                    s = s & cn & "H10001 = " & Val(様式24HF04WK(17, x)) : cn = ","

                    ' The next three blocks repeat the same 14 columns with suffixes 02, 03 and
                    ' 04. They start at rows 43, 82 and 121, a stride of 39 rows per block.
                    s = s & cn & "H01002 = '" & Replace(様式24HF04WK(43, x), "'", "''") & "'" : cn = ","
                    s = s & cn & "H09102 = " & Val(様式24HF04WK(44, x)) : cn = ","
                    s = s & cn & "H21102 = " & Val(様式24HF04WK(45, x)) : cn = ","
                    s = s & cn & "H09202 = " & Val(様式24HF04WK(46, x)) : cn = ","
                    s = s & cn & "H09302 = " & Val(様式24HF04WK(47, x)) : cn = ","
                    s = s & cn & "H09402 = " & Val(様式24HF04WK(48, x)) : cn = ","
                    s = s & cn & "H21202 = " & Val(様式24HF04WK(49, x)) : cn = ","
                    s = s & cn & "H09502 = " & Val(様式24HF04WK(50, x)) : cn = ","
                    s = s & cn & "H09602 = " & Val(様式24HF04WK(51, x)) : cn = ","
                    s = s & cn & "H09702 = " & Val(様式24HF04WK(52, x)) : cn = ","
                    s = s & cn & "H21302 = " & Val(様式24HF04WK(53, x)) : cn = ","
                    s = s & cn & "H09802 = " & Val(様式24HF04WK(54, x)) : cn = ","
                    s = s & cn & "H09902 = " & Val(様式24HF04WK(55, x)) : cn = ","
                    s = s & cn & "H10002 = " & Val(様式24HF04WK(56, x)) : cn = ","

                    s = s & cn & "H01003 = '" & Replace(様式24HF04WK(82, x), "'", "''") & "'" : cn = ","
                    s = s & cn & "H09103 = " & Val(様式24HF04WK(83, x)) : cn = ","
                    s = s & cn & "H21103 = " & Val(様式24HF04WK(84, x)) : cn = ","
                    s = s & cn & "H09203 = " & Val(様式24HF04WK(85, x)) : cn = ","
                    s = s & cn & "H09303 = " & Val(様式24HF04WK(86, x)) : cn = ","
                    s = s & cn & "H09403 = " & Val(様式24HF04WK(87, x)) : cn = ","
                    s = s & cn & "H21203 = " & Val(様式24HF04WK(88, x)) : cn = ","
                    s = s & cn & "H09503 = " & Val(様式24HF04WK(89, x)) : cn = ","
                    s = s & cn & "H09603 = " & Val(様式24HF04WK(90, x)) : cn = ","
                    s = s & cn & "H09703 = " & Val(様式24HF04WK(91, x)) : cn = ","
                    s = s & cn & "H21303 = " & Val(様式24HF04WK(92, x)) : cn = ","
                    s = s & cn & "H09803 = " & Val(様式24HF04WK(93, x)) : cn = ","
                    s = s & cn & "H09903 = " & Val(様式24HF04WK(94, x)) : cn = ","
                    s = s & cn & "H10003 = " & Val(様式24HF04WK(95, x)) : cn = ","

                    s = s & cn & "H01004 = '" & Replace(様式24HF04WK(121, x), "'", "''") & "'" : cn = ","
                    s = s & cn & "H09104 = " & Val(様式24HF04WK(122, x)) : cn = ","
                    s = s & cn & "H21104 = " & Val(様式24HF04WK(123, x)) : cn = ","
                    s = s & cn & "H09204 = " & Val(様式24HF04WK(124, x)) : cn = ","
                    s = s & cn & "H09304 = " & Val(様式24HF04WK(125, x)) : cn = ","
                    s = s & cn & "H09404 = " & Val(様式24HF04WK(126, x)) : cn = ","
                    s = s & cn & "H21204 = " & Val(様式24HF04WK(127, x)) : cn = ","
                    s = s & cn & "H09504 = " & Val(様式24HF04WK(128, x)) : cn = ","
                    s = s & cn & "H09604 = " & Val(様式24HF04WK(129, x)) : cn = ","
                    s = s & cn & "H09704 = " & Val(様式24HF04WK(130, x)) : cn = ","
                    s = s & cn & "H21304 = " & Val(様式24HF04WK(131, x)) : cn = ","
                    s = s & cn & "H09804 = " & Val(様式24HF04WK(132, x)) : cn = ","
                    s = s & cn & "H09904 = " & Val(様式24HF04WK(133, x)) : cn = ","
                    s = s & cn & "H10004 = " & Val(様式24HF04WK(134, x)) : cn = ","

                    ' The 13 I-suffixed columns come from rows 160 to 172, in the same numeric
                    ' order as the blocks, with no text column.
                    s = s & cn & "H091I = " & Val(様式24HF04WK(160, x)) : cn = ","
                    s = s & cn & "H211I = " & Val(様式24HF04WK(161, x)) : cn = ","
                    s = s & cn & "H092I = " & Val(様式24HF04WK(162, x)) : cn = ","
                    s = s & cn & "H093I = " & Val(様式24HF04WK(163, x)) : cn = ","
                    s = s & cn & "H094I = " & Val(様式24HF04WK(164, x)) : cn = ","
                    s = s & cn & "H212I = " & Val(様式24HF04WK(165, x)) : cn = ","
                    s = s & cn & "H095I = " & Val(様式24HF04WK(166, x)) : cn = ","
                    s = s & cn & "H096I = " & Val(様式24HF04WK(167, x)) : cn = ","
                    s = s & cn & "H097I = " & Val(様式24HF04WK(168, x)) : cn = ","
                    s = s & cn & "H213I = " & Val(様式24HF04WK(169, x)) : cn = ","
                    s = s & cn & "H098I = " & Val(様式24HF04WK(170, x)) : cn = ","
                    s = s & cn & "H099I = " & Val(様式24HF04WK(171, x)) : cn = ","
                    s = s & cn & "H100I = " & Val(様式24HF04WK(172, x)) : cn = ","

                    ' The WHERE clause compares 年度 with pﾈﾝﾄﾞ exactly as passed, not the yyyyMMdd
                    ' form used in the lookup. The numeric keys go through Val as in the lookup,
                    ' so both use the same numbers.
                    s = s & " WHERE "
                    s = s & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    s = s & " AND 都道府県番号 = " & Val(様式24HF04WK(1, x))
                    s = s & " AND 保険者番号 = " & Val(様式24HF04WK(2, x))
                    ' Each matching record's statement is executed immediately, inside the loop.
                    i = DBC.ExecuteSql5(s)
                End If
            Next

            Return True

        Catch ex As Exception
            ' This wraps every failure, keeping the original as the inner exception. That includes
            ' a Date.Parse error on pﾈﾝﾄﾞ, which surfaces only once a record reaches the lookup.
            Throw New Exception("基024F4続国入 " & ex.Message, ex)
        End Try
    End Function


End Class
