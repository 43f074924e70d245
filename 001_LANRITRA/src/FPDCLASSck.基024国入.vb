' Copies a two-dimensional work array, held as class state, into the 様式24H0 table, one UPDATE
' statement per column of the array, for the year passed in. Rows 1 and 2 of each column give the
' prefecture and insurer numbers that pick the target row, and rows 3 to 113 give the 111 values
' written. Before each update, the column is checked through ワーク参照2 against CONTL, and the UPDATE
' is sent only when that call returns 1. The array must be filled before this runs, or the method
' returns False without touching the database.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ serves two purposes: it is parsed as a date for the CONTL lookup, and it is also
    ''' written as-is into the 年度 filter of the UPDATE. It must be parsable by Date.Parse, or the
    ''' first column with data throws.
    ''' </summary>
    Public Function 基024国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        ' Stays False on the early exit; set to True only after every column has been processed.
        Dim bln As Boolean = False

        Try

            ' With no work array there is nothing to write, so the result is False. Exit Function
            ' returns the function's default value, which is also False, so bln need not be
            ' returned here.
            If 様式24H0WK Is Nothing Then
                bln = False
                Exit Function
            End If

            Dim SQL As String = ""

            ' Columns run along dimension 1 of the array, so i picks one record and the first
            ' index picks its field. An array with zero columns skips the loop and still returns
            ' True.
            For i As Integer = 0 To 様式24H0WK.GetLength(1) - 1

                ' The first column with an empty row 0 or row 1 ends the run. Columns after a gap
                ' are never written, even if they hold data.
                If 様式24H0WK(0, i) Is Nothing OrElse 様式24H0WK(1, i) = "" Then Exit For
                Dim 保険者コード As String = 様式24H0WK(0, i)

                ' The lookup key formats the parsed year as eight digits, year then month then
                ' day, with no separators. TCD and HCD take the numeric values of rows 1 and 2,
                ' matching the 都道府県番号 and 保険者番号 filters below. Columns for which this call returns
                ' anything but 1 are skipped without error.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24H0WK(1, i)) & " AND HCD=" & Val(様式24H0WK(2, i)), 0) = 1 Then
                    ' カンマ is empty before the first assignment, so no leading comma appears after
                    ' SET. It becomes "," for every clause after that. Keep the reset here if
                    ' clauses are reordered or made conditional.
                    Dim カンマ As String = ""
                    カンマ = ""
                    SQL = ""
                    SQL += "UPDATE 様式24H0"
                    SQL += "   SET "
                    ' Each value passes through Val, so only numbers reach the SQL text. For
                    ' example, "" becomes 0 and "12abc" becomes 12. A blank cell therefore writes
                    ' 0 rather than leaving the column unchanged.
                    SQL += カンマ & "H011 = " & Val(様式24H0WK(3, i))
                    カンマ = ","
                    SQL += カンマ & "H012 = " & Val(様式24H0WK(4, i))
                    カンマ = ","
                    SQL += カンマ & "H013 = " & Val(様式24H0WK(5, i))
                    カンマ = ","
                    SQL += カンマ & "H014 = " & Val(様式24H0WK(6, i))
                    カンマ = ","
                    SQL += カンマ & "H015 = " & Val(様式24H0WK(7, i))
                    カンマ = ","
                    SQL += カンマ & "H016 = " & Val(様式24H0WK(8, i))
                    カンマ = ","
                    SQL += カンマ & "H017 = " & Val(様式24H0WK(9, i))
                    カンマ = ","
                    SQL += カンマ & "H018 = " & Val(様式24H0WK(10, i))
                    カンマ = ","
                    SQL += カンマ & "H019 = " & Val(様式24H0WK(11, i))
                    カンマ = ","
                    SQL += カンマ & "H020 = " & Val(様式24H0WK(12, i))
                    カンマ = ","
                    SQL += カンマ & "H022 = " & Val(様式24H0WK(13, i))
                    カンマ = ","
                    SQL += カンマ & "H013A = " & Val(様式24H0WK(14, i))
                    カンマ = ","
                    SQL += カンマ & "H014A = " & Val(様式24H0WK(15, i))
                    カンマ = ","
                    SQL += カンマ & "H015A = " & Val(様式24H0WK(16, i))
                    カンマ = ","
                    SQL += カンマ & "H016A = " & Val(様式24H0WK(17, i))
                    カンマ = ","
                    SQL += カンマ & "H037 = " & Val(様式24H0WK(18, i))
                    カンマ = ","
                    SQL += カンマ & "H038 = " & Val(様式24H0WK(19, i))
                    カンマ = ","
                    SQL += カンマ & "H039 = " & Val(様式24H0WK(20, i))
                    カンマ = ","
                    SQL += カンマ & "H040 = " & Val(様式24H0WK(21, i))
                    カンマ = ","
                    SQL += カンマ & "H013B = " & Val(様式24H0WK(22, i))
                    カンマ = ","
                    SQL += カンマ & "H014B = " & Val(様式24H0WK(23, i))
                    カンマ = ","
                    SQL += カンマ & "H015B = " & Val(様式24H0WK(24, i))
                    カンマ = ","
                    SQL += カンマ & "H016B = " & Val(様式24H0WK(25, i))
                    カンマ = ","
                    SQL += カンマ & "H023 = " & Val(様式24H0WK(26, i))
                    カンマ = ","
                    SQL += カンマ & "H024 = " & Val(様式24H0WK(27, i))
                    カンマ = ","
                    SQL += カンマ & "H025 = " & Val(様式24H0WK(28, i))
                    カンマ = ","
                    SQL += カンマ & "H026 = " & Val(様式24H0WK(29, i))
                    カンマ = ","
                    SQL += カンマ & "H027 = " & Val(様式24H0WK(30, i))
                    カンマ = ","
                    SQL += カンマ & "H028 = " & Val(様式24H0WK(31, i))
                    カンマ = ","
                    SQL += カンマ & "H029 = " & Val(様式24H0WK(32, i))
                    カンマ = ","
                    SQL += カンマ & "H030 = " & Val(様式24H0WK(33, i))
                    カンマ = ","
                    SQL += カンマ & "H041 = " & Val(様式24H0WK(34, i))
                    カンマ = ","
                    SQL += カンマ & "H023A = " & Val(様式24H0WK(35, i))
                    カンマ = ","
                    SQL += カンマ & "H024A = " & Val(様式24H0WK(36, i))
                    カンマ = ","
                    SQL += カンマ & "H025A = " & Val(様式24H0WK(37, i))
                    カンマ = ","
                    SQL += カンマ & "H026A = " & Val(様式24H0WK(38, i))
                    カンマ = ","
                    SQL += カンマ & "H047 = " & Val(様式24H0WK(39, i))
                    カンマ = ","
                    SQL += カンマ & "H048 = " & Val(様式24H0WK(40, i))
                    カンマ = ","
                    SQL += カンマ & "H049 = " & Val(様式24H0WK(41, i))
                    カンマ = ","
                    SQL += カンマ & "H050 = " & Val(様式24H0WK(42, i))
                    カンマ = ","
                    SQL += カンマ & "H023B = " & Val(様式24H0WK(43, i))
                    カンマ = ","
                    SQL += カンマ & "H024B = " & Val(様式24H0WK(44, i))
                    カンマ = ","
                    SQL += カンマ & "H025B = " & Val(様式24H0WK(45, i))
                    カンマ = ","
                    SQL += カンマ & "H026B = " & Val(様式24H0WK(46, i))
                    カンマ = ","
                    SQL += カンマ & "H056 = " & Val(様式24H0WK(47, i))
                    カンマ = ","
                    SQL += カンマ & "H056A = " & Val(様式24H0WK(48, i))
                    カンマ = ","
                    SQL += カンマ & "H057 = " & Val(様式24H0WK(49, i))
                    カンマ = ","
                    SQL += カンマ & "H058 = " & Val(様式24H0WK(50, i))
                    カンマ = ","
                    SQL += カンマ & "H059 = " & Val(様式24H0WK(51, i))
                    カンマ = ","
                    SQL += カンマ & "H060 = " & Val(様式24H0WK(52, i))
                    カンマ = ","
                    SQL += カンマ & "H071 = " & Val(様式24H0WK(53, i))
                    カンマ = ","
                    SQL += カンマ & "H078 = " & Val(様式24H0WK(54, i))
                    カンマ = ","
                    SQL += カンマ & "H079 = " & Val(様式24H0WK(55, i))
                    カンマ = ","
                    SQL += カンマ & "H080 = " & Val(様式24H0WK(56, i))
                    カンマ = ","
                    SQL += カンマ & "H071A = " & Val(様式24H0WK(57, i))
                    カンマ = ","
                    SQL += カンマ & "H078A = " & Val(様式24H0WK(58, i))
                    カンマ = ","
                    SQL += カンマ & "H079A = " & Val(様式24H0WK(59, i))
                    カンマ = ","
                    SQL += カンマ & "H080A = " & Val(様式24H0WK(60, i))
                    カンマ = ","
                    SQL += カンマ & "H081 = " & Val(様式24H0WK(61, i))
                    カンマ = ","
                    SQL += カンマ & "H088 = " & Val(様式24H0WK(62, i))
                    カンマ = ","
                    SQL += カンマ & "H089 = " & Val(様式24H0WK(63, i))
                    カンマ = ","
                    SQL += カンマ & "H090 = " & Val(様式24H0WK(64, i))
                    カンマ = ","
                    SQL += カンマ & "H081A = " & Val(様式24H0WK(65, i))
                    カンマ = ","
                    SQL += カンマ & "H088A = " & Val(様式24H0WK(66, i))
                    カンマ = ","
                    SQL += カンマ & "H089A = " & Val(様式24H0WK(67, i))
                    カンマ = ","
                    SQL += カンマ & "H090A = " & Val(様式24H0WK(68, i))
                    カンマ = ","
                    SQL += カンマ & "H081B = " & Val(様式24H0WK(69, i))
                    カンマ = ","
                    SQL += カンマ & "H088B = " & Val(様式24H0WK(70, i))
                    カンマ = ","
                    SQL += カンマ & "H089B = " & Val(様式24H0WK(71, i))
                    カンマ = ","
                    SQL += カンマ & "H090B = " & Val(様式24H0WK(72, i))
                    カンマ = ","
                    SQL += カンマ & "H091 = " & Val(様式24H0WK(73, i))
                    カンマ = ","
                    SQL += カンマ & "H091A = " & Val(様式24H0WK(74, i))
                    カンマ = ","
                    SQL += カンマ & "H092 = " & Val(様式24H0WK(75, i))
                    カンマ = ","
                    SQL += カンマ & "H094 = " & Val(様式24H0WK(76, i))
                    カンマ = ","
                    SQL += カンマ & "H094A = " & Val(様式24H0WK(77, i))
                    カンマ = ","
                    SQL += カンマ & "H095 = " & Val(様式24H0WK(78, i))
                    カンマ = ","
                    SQL += カンマ & "H097 = " & Val(様式24H0WK(79, i))
                    カンマ = ","
                    SQL += カンマ & "H097A = " & Val(様式24H0WK(80, i))
                    カンマ = ","
                    SQL += カンマ & "H098 = " & Val(様式24H0WK(81, i))
                    カンマ = ","
                    SQL += カンマ & "H100 = " & Val(様式24H0WK(82, i))
                    カンマ = ","
                    SQL += カンマ & "H092A = " & Val(様式24H0WK(83, i))
                    カンマ = ","
                    SQL += カンマ & "H095A = " & Val(様式24H0WK(84, i))
                    カンマ = ","
                    SQL += カンマ & "H098A = " & Val(様式24H0WK(85, i))
                    カンマ = ","
                    SQL += カンマ & "H092B = " & Val(様式24H0WK(86, i))
                    カンマ = ","
                    SQL += カンマ & "H095B = " & Val(様式24H0WK(87, i))
                    カンマ = ","
                    SQL += カンマ & "H098B = " & Val(様式24H0WK(88, i))
                    カンマ = ","
                    SQL += カンマ & "H093 = " & Val(様式24H0WK(89, i))
                    カンマ = ","
                    SQL += カンマ & "H096 = " & Val(様式24H0WK(90, i))
                    カンマ = ","
                    SQL += カンマ & "H099 = " & Val(様式24H0WK(91, i))
                    カンマ = ","
                    SQL += カンマ & "A111 = " & Val(様式24H0WK(92, i))
                    カンマ = ","
                    SQL += カンマ & "A111A = " & Val(様式24H0WK(93, i))
                    カンマ = ","
                    SQL += カンマ & "A112 = " & Val(様式24H0WK(94, i))
                    カンマ = ","
                    SQL += カンマ & "A114 = " & Val(様式24H0WK(95, i))
                    カンマ = ","
                    SQL += カンマ & "A114A = " & Val(様式24H0WK(96, i))
                    カンマ = ","
                    SQL += カンマ & "A115 = " & Val(様式24H0WK(97, i))
                    カンマ = ","
                    SQL += カンマ & "A117 = " & Val(様式24H0WK(98, i))
                    カンマ = ","
                    SQL += カンマ & "A117A = " & Val(様式24H0WK(99, i))
                    カンマ = ","
                    SQL += カンマ & "A118 = " & Val(様式24H0WK(100, i))
                    カンマ = ","
                    SQL += カンマ & "A120 = " & Val(様式24H0WK(101, i))
                    カンマ = ","
                    SQL += カンマ & "A112A = " & Val(様式24H0WK(102, i))
                    カンマ = ","
                    SQL += カンマ & "A115A = " & Val(様式24H0WK(103, i))
                    カンマ = ","
                    SQL += カンマ & "A118A = " & Val(様式24H0WK(104, i))
                    カンマ = ","
                    SQL += カンマ & "A112B = " & Val(様式24H0WK(105, i))
                    カンマ = ","
                    SQL += カンマ & "A115B = " & Val(様式24H0WK(106, i))
                    カンマ = ","
                    SQL += カンマ & "A118B = " & Val(様式24H0WK(107, i))
                    カンマ = ","
                    SQL += カンマ & "A113 = " & Val(様式24H0WK(108, i))
                    カンマ = ","
                    SQL += カンマ & "A116 = " & Val(様式24H0WK(109, i))
                    カンマ = ","
                    SQL += カンマ & "A119 = " & Val(様式24H0WK(110, i))
                    カンマ = ","
                    ' Rows 111 to 113 feed the three input-flag columns. They go through Val like
                    ' the other fields, so a blank flag is stored as 0.
                    SQL += カンマ & "入力フラグ = " & Val(様式24H0WK(111, i))
                    カンマ = ","
                    SQL += カンマ & "入力フラグ２ = " & Val(様式24H0WK(112, i))
                    カンマ = ","
                    SQL += カンマ & "入力フラグ３ = " & Val(様式24H0WK(113, i))
                    カンマ = ","
                    ' No comma is placed before WHERE, so the last SET clause must not leave a
                    ' trailing comma in the text.
                    SQL += " WHERE "
                    ' Single quotes in the year are doubled so the string literal stays closed.
                    ' The value is compared exactly as passed, not in the eight-digit form used
                    ' for the CONTL lookup, so the two keys can differ in shape for the same year.
                    SQL += "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    ' The prefecture and insurer numbers go through Val, the same conversion used
                    ' for TCD and HCD in the lookup. This keeps the checked row and the updated
                    ' row the same.
                    SQL += " AND 都道府県番号 = " & Val(様式24H0WK(1, i))
                    SQL += " AND 保険者番号 = " & Val(様式24H0WK(2, i))

                    ' The affected-row count is not checked. An UPDATE that matches no row is not
                    ' an error here, and the loop moves on to the next column.
                    Dim 件数 As Integer = DBC.ExecuteSql5(SQL)

                End If

            Next

            ' Reached only when no exception occurred. Updates already sent for earlier columns
            ' are not undone by this method if a later column fails.
            bln = True

        Catch ex As Exception
            ' The method name is prepended to the message and the original exception is kept as
            ' InnerException. Callers therefore see failures as an exception, never as a False
            ' return.
            Throw New Exception("基024国入 " & ex.Message, ex)
        End Try
        ' Returns True after a completed loop, including when every column was skipped by the
        ' CONTL check.
        Return bln

    End Function


End Class
