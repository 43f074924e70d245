' Copies rows of the two-dimensional work array 様式24HF01WK into existing rows of table 様式24HF01N
' with one UPDATE statement per qualifying row. The array's first index selects a column and its
' second selects a row, so a loop over the second dimension walks the rows. A row qualifies when a
' ワーク参照2 lookup against CONTL for the same year and codes returns 1 and the row's column 3 holds
' 2. The array must be filled before this method is called, and DBC must be ready to run SQL.
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ is used two ways: it is parsed as a date for the CONTL lookup, and written as given
    ''' into the 年度 condition of the UPDATE.
    ''' </summary>
    Public Function 基024F1続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim retc As Boolean = False

        Try

            ' With no work array there is nothing to write, so the method returns False; every
            ' other normal exit returns True.
            If 様式24HF01WK Is Nothing Then Return False

            Dim SQL As String = ""
            ' GetLength(1) is the number of rows, and the loop may stop before the last one.
            For i As Integer = 0 To 様式24HF01WK.GetLength(1) - 1

                ' The first row with no column 0 or an empty column 1 marks the end of the data,
                ' and no later rows are read.
                If 様式24HF01WK(0, i) Is Nothing Then Exit For
                If 様式24HF01WK(1, i) = "" Then Exit For

                Dim key1 As String = 様式24HF01WK(0, i)


                ' The lookup gets NENDO in yyyyMMdd form, so pﾈﾝﾄﾞ must parse as a date; if it
                ' does not, the parse error goes to the Catch block. Because `And` is used, both
                ' tests are always evaluated. Val turns the code columns into numbers; for
                ' example, Val("13") gives 13, and non-numeric text gives 0.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF01WK(1, i)) & " AND HCD=" & Val(様式24HF01WK(2, i)), 0) = 1 And 様式24HF01WK(3, i) = 2 Then


                    ' xSD is empty before the first SET item and becomes a comma after it, so only
                    ' the items that follow get a comma in front.
                    Dim xSD As String = ""
                    Dim xFD As String = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式24HF01N"
                    SQL = SQL & "   SET "

                    ' The values are laid out in four blocks of 45 columns. Block k starts with
                    ' its text value at 4+45*(k-1), followed by eleven numbers and a single number
                    ' at 36+45*(k-1). For block 3 that means 94, then 95 to 105, then 126. Single
                    ' quotes in text values are doubled so they stay inside the SQL literal.
                    SQL = SQL & xSD & "H01001 = '" & Replace(様式24HF01WK(4, i), "'", "''") & "'" : xSD = ","
                    SQL = SQL & xSD & "H01101 = " & Val(様式24HF01WK(5, i)) : xSD = ","
                    SQL = SQL & xSD & "H01201 = " & Val(様式24HF01WK(6, i)) : xSD = ","
                    SQL = SQL & xSD & "H01301 = " & Val(様式24HF01WK(7, i)) : xSD = ","
                    SQL = SQL & xSD & "H01401 = " & Val(様式24HF01WK(8, i)) : xSD = ","
                    SQL = SQL & xSD & "H01501 = " & Val(様式24HF01WK(9, i)) : xSD = ","
                    SQL = SQL & xSD & "H01601 = " & Val(様式24HF01WK(10, i)) : xSD = ","
                    SQL = SQL & xSD & "H01701 = " & Val(様式24HF01WK(11, i)) : xSD = ","
                    SQL = SQL & xSD & "H01801 = " & Val(様式24HF01WK(12, i)) : xSD = ","
                    SQL = SQL & xSD & "H01901 = " & Val(様式24HF01WK(13, i)) : xSD = ","
                    SQL = SQL & xSD & "H02001 = " & Val(様式24HF01WK(14, i)) : xSD = ","
                    SQL = SQL & xSD & "H02201 = " & Val(様式24HF01WK(15, i)) : xSD = ","
                    SQL = SQL & xSD & "H04101 = " & Val(様式24HF01WK(36, i)) : xSD = ","

                    SQL = SQL & xSD & "H01002 = '" & Replace(様式24HF01WK(49, i), "'", "''") & "'" : xSD = ","
                    SQL = SQL & xSD & "H01102 = " & Val(様式24HF01WK(50, i)) : xSD = ","
                    SQL = SQL & xSD & "H01202 = " & Val(様式24HF01WK(51, i)) : xSD = ","
                    SQL = SQL & xSD & "H01302 = " & Val(様式24HF01WK(52, i)) : xSD = ","
                    SQL = SQL & xSD & "H01402 = " & Val(様式24HF01WK(53, i)) : xSD = ","
                    SQL = SQL & xSD & "H01502 = " & Val(様式24HF01WK(54, i)) : xSD = ","
                    SQL = SQL & xSD & "H01602 = " & Val(様式24HF01WK(55, i)) : xSD = ","
                    SQL = SQL & xSD & "H01702 = " & Val(様式24HF01WK(56, i)) : xSD = ","
                    SQL = SQL & xSD & "H01802 = " & Val(様式24HF01WK(57, i)) : xSD = ","
                    SQL = SQL & xSD & "H01902 = " & Val(様式24HF01WK(58, i)) : xSD = ","
                    SQL = SQL & xSD & "H02002 = " & Val(様式24HF01WK(59, i)) : xSD = ","
                    SQL = SQL & xSD & "H02202 = " & Val(様式24HF01WK(60, i)) : xSD = ","
                    SQL = SQL & xSD & "H04102 = " & Val(様式24HF01WK(81, i)) : xSD = ","

                    SQL = SQL & xSD & "H01003 = '" & Replace(様式24HF01WK(94, i), "'", "''") & "'" : xSD = ","
                    SQL = SQL & xSD & "H01103 = " & Val(様式24HF01WK(95, i)) : xSD = ","
                    SQL = SQL & xSD & "H01203 = " & Val(様式24HF01WK(96, i)) : xSD = ","
                    SQL = SQL & xSD & "H01303 = " & Val(様式24HF01WK(97, i)) : xSD = ","
                    SQL = SQL & xSD & "H01403 = " & Val(様式24HF01WK(98, i)) : xSD = ","
                    SQL = SQL & xSD & "H01503 = " & Val(様式24HF01WK(99, i)) : xSD = ","
                    SQL = SQL & xSD & "H01603 = " & Val(様式24HF01WK(100, i)) : xSD = ","
                    SQL = SQL & xSD & "H01703 = " & Val(様式24HF01WK(101, i)) : xSD = ","
                    SQL = SQL & xSD & "H01803 = " & Val(様式24HF01WK(102, i)) : xSD = ","
                    SQL = SQL & xSD & "H01903 = " & Val(様式24HF01WK(103, i)) : xSD = ","
                    SQL = SQL & xSD & "H02003 = " & Val(様式24HF01WK(104, i)) : xSD = ","
                    SQL = SQL & xSD & "H02203 = " & Val(様式24HF01WK(105, i)) : xSD = ","
                    SQL = SQL & xSD & "H04103 = " & Val(様式24HF01WK(126, i)) : xSD = ","

                    SQL = SQL & xSD & "H01004 = '" & Replace(様式24HF01WK(139, i), "'", "''") & "'" : xSD = ","
                    SQL = SQL & xSD & "H01104 = " & Val(様式24HF01WK(140, i)) : xSD = ","
                    SQL = SQL & xSD & "H01204 = " & Val(様式24HF01WK(141, i)) : xSD = ","
                    SQL = SQL & xSD & "H01304 = " & Val(様式24HF01WK(142, i)) : xSD = ","
                    SQL = SQL & xSD & "H01404 = " & Val(様式24HF01WK(143, i)) : xSD = ","
                    SQL = SQL & xSD & "H01504 = " & Val(様式24HF01WK(144, i)) : xSD = ","
                    SQL = SQL & xSD & "H01604 = " & Val(様式24HF01WK(145, i)) : xSD = ","
                    SQL = SQL & xSD & "H01704 = " & Val(様式24HF01WK(146, i)) : xSD = ","
                    SQL = SQL & xSD & "H01804 = " & Val(様式24HF01WK(147, i)) : xSD = ","
                    SQL = SQL & xSD & "H01904 = " & Val(様式24HF01WK(148, i)) : xSD = ","
                    SQL = SQL & xSD & "H02004 = " & Val(様式24HF01WK(149, i)) : xSD = ","
                    SQL = SQL & xSD & "H02204 = " & Val(様式24HF01WK(150, i)) : xSD = ","
                    SQL = SQL & xSD & "H04104 = " & Val(様式24HF01WK(171, i)) : xSD = ","

                    ' After the four blocks, columns 184 to 194 fill the eleven fields that end in
                    ' I.
                    SQL = SQL & xSD & "H011I = " & Val(様式24HF01WK(184, i)) : xSD = ","
                    SQL = SQL & xSD & "H012I = " & Val(様式24HF01WK(185, i)) : xSD = ","
                    SQL = SQL & xSD & "H013I = " & Val(様式24HF01WK(186, i)) : xSD = ","
                    SQL = SQL & xSD & "H014I = " & Val(様式24HF01WK(187, i)) : xSD = ","
                    SQL = SQL & xSD & "H015I = " & Val(様式24HF01WK(188, i)) : xSD = ","
                    SQL = SQL & xSD & "H016I = " & Val(様式24HF01WK(189, i)) : xSD = ","
                    SQL = SQL & xSD & "H017I = " & Val(様式24HF01WK(190, i)) : xSD = ","
                    SQL = SQL & xSD & "H018I = " & Val(様式24HF01WK(191, i)) : xSD = ","
                    SQL = SQL & xSD & "H019I = " & Val(様式24HF01WK(192, i)) : xSD = ","
                    SQL = SQL & xSD & "H020I = " & Val(様式24HF01WK(193, i)) : xSD = ","
                    SQL = SQL & xSD & "H022I = " & Val(様式24HF01WK(194, i)) : xSD = ","

                    SQL = SQL & " WHERE "
                    ' Unlike the CONTL lookup, the year is compared here as the raw string, with
                    ' its quotes doubled.
                    SQL = SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式24HF01WK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式24HF01WK(2, i))

                    ' Each qualifying row is sent on its own call, so rows updated before a
                    ' failure stay updated.
                    Dim rc As Integer = DBC.ExecuteSql5(SQL)

                End If
            Next

            Return True

        Catch ex As Exception
            ' The message gets the method name as a prefix, and the original exception is kept as
            ' InnerException.
            Throw New Exception("基024F1続国入 " & ex.Message, ex)
        End Try

    End Function

End Class
