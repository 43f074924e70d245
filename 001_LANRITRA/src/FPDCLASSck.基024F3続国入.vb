' Pushes edited form-24 work-array values back to two tables with one UPDATE per qualifying
' insurer, and exports one column slot of 様式24HF04 rows as quoted CSV lines appended to a
' Shift_JIS text file. The two update methods walk the columns of class-level work arrays
' (様式24HF03WK, 様式24HF032WK), where each column is one insurer. They stop at the first blank column
' and update only columns whose ワーク参照2 lookup against CONTL returns 1 and whose row 3 equals 2.
' The export method shares the class fields OUTCNT and CHKCNT: OUTCNT is reset on each call, while
' CHKCNT is only ever added to here, so several calls appending to one path build a running total.
' All three methods rethrow failures wrapped in an exception whose message starts with the method
' name.
Option Strict Off
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.Odbc
Imports System.Math
Imports System.IO
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Sends one UPDATE to 様式24HF03N for each qualifying column of 様式24HF03WK. In each column, row
    ''' 0 is the value the Select Case reads, rows 1 and 2 are the prefecture and insurer numbers
    ''' used as keys, row 3 is the flag tested below, and rows from 4 onward hold four blocks of 21
    ''' values. The method returns False without touching the database when the array is Nothing,
    ''' and True once the walk ends.
    ''' </summary>
    Public Function 基024F3続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim WRK_SQL As String
        Dim WRK_FLD As String
        Dim WRK_RTN As Integer

        基024F3続国入 = False

        Try

            ' Nothing means no work data is loaded; the early exit keeps the result False, so a
            ' caller can tell this case apart from a completed walk that updated no rows.
            If 様式24HF03WK Is Nothing Then
                基024F3続国入 = False
                Exit Function
            End If

            WRK_SQL = ""

            ' GetLength(1) is the column count, so the loop runs over insurers rather than fields.
            ' Columns after the first one whose row 0 is Nothing or row 1 is empty are never
            ' reached, even if they hold data.
            For WK_Cnt As Integer = 0 To 様式24HF03WK.GetLength(1) - 1
                If 様式24HF03WK(0, WK_Cnt) Is Nothing Then
                    Exit For
                End If

                If 様式24HF03WK(1, WK_Cnt) = "" Then
                    Exit For
                End If

                ' Case Else is the only branch, so every row-0 value takes the same path.
                Select Case 様式24HF03WK(0, WK_Cnt) '区分（国保、組合、共済、単一）
                    Case Else

                        ' Example: pﾈﾝﾄﾞ "2023/04/01", row 1 "13" and row 2 "5" give the filter
                        ' NENDO='20230401' AND TCD=13 AND HCD=5. The column is written only when
                        ' the lookup returns 1 and row 3 equals 2. And does not short-circuit, so
                        ' the lookup runs for every column even when the flag is not 2. Option
                        ' Strict Off lets row 3 be compared with the number 2 through implicit
                        ' conversion, and a pﾈﾝﾄﾞ that Date.Parse rejects lands in the Catch.
                        If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                            " AND TCD=" & Val(様式24HF03WK(1, WK_Cnt)) & " AND HCD=" & Val(様式24HF03WK(2, WK_Cnt)), 0) = 1 And 様式24HF03WK(3, WK_Cnt) = 2 Then

                            '---------------------------------------------------------------
                            '２　項目にはめる
                            '---------------------------------------------------------------

                            'フィールドのクリア
                            WRK_FLD = ""

                            ' WRK_FLD is the separator written before each SET item. It is empty
                            ' for the first item and "," for every later one, which yields "SET
                            ' H01001 = '...',H07101 = ..." with no leading or doubled comma.
                            WRK_FLD = ""

                            ' Resetting WRK_SQL here makes each qualifying column produce its own
                            ' statement instead of text appended to the previous column's UPDATE.
                            WRK_SQL = ""
                            '-------------------------------------
                            'UPDATE
                            '-------------------------------------
                            WRK_SQL = WRK_SQL & "UPDATE 様式24HF03N"
                            WRK_SQL = WRK_SQL & "   SET "

                            '★UPDATEフィールド
                            WRK_SQL = WRK_SQL & WRK_FLD & "H01001 = '" & Replace(様式24HF03WK(4, WK_Cnt), "'", "''") & "'"
                            ' Rows follow a stride of 21 per block: block k (1 to 4) starts at row
                            ' 4 + 21*(k-1). Its first row goes to H010k. Offsets +1 to +4 go to
                            ' H071k, H078k, H079k and H080k, and offsets +9 to +12 go to H081k,
                            ' H088k, H089k and H090k. For example, block 2 starts at row 25, so
                            ' row 34 (25+9) goes to H08102.
                            WRK_FLD = ","
                            ' Val reads the leading number of the text and gives 0 for empty or
                            ' non-numeric text, so a blank cell writes 0 instead of failing. Only
                            ' the H010 items are quoted, and Replace doubles any single quote
                            ' inside them.
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07101 = " & Val(様式24HF03WK(5, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07801 = " & Val(様式24HF03WK(6, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07901 = " & Val(様式24HF03WK(7, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08001 = " & Val(様式24HF03WK(8, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08101 = " & Val(様式24HF03WK(13, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08801 = " & Val(様式24HF03WK(14, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08901 = " & Val(様式24HF03WK(15, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09001 = " & Val(様式24HF03WK(16, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H01002 = '" & Replace(様式24HF03WK(25, WK_Cnt), "'", "''") & "'"
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07102 = " & Val(様式24HF03WK(26, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07802 = " & Val(様式24HF03WK(27, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07902 = " & Val(様式24HF03WK(28, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08002 = " & Val(様式24HF03WK(29, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08102 = " & Val(様式24HF03WK(34, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08802 = " & Val(様式24HF03WK(35, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08902 = " & Val(様式24HF03WK(36, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09002 = " & Val(様式24HF03WK(37, WK_Cnt))
                            WRK_FLD = ","
                            ' Block 3 starts at row 46 (4 + 21*2), so the following offsets read
                            ' rows 47 to 50 and 55 to 58.
                            WRK_SQL = WRK_SQL & WRK_FLD & "H01003 = '" & Replace(様式24HF03WK(46, WK_Cnt), "'", "''") & "'"
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07103 = " & Val(様式24HF03WK(47, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07803 = " & Val(様式24HF03WK(48, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07903 = " & Val(様式24HF03WK(49, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08003 = " & Val(様式24HF03WK(50, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08103 = " & Val(様式24HF03WK(55, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08803 = " & Val(様式24HF03WK(56, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08903 = " & Val(様式24HF03WK(57, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09003 = " & Val(様式24HF03WK(58, WK_Cnt))
                            WRK_FLD = ","
                            ' Block 4 starts at row 67 (4 + 21*3) and is the last block this
                            ' method reads.
                            WRK_SQL = WRK_SQL & WRK_FLD & "H01004 = '" & Replace(様式24HF03WK(67, WK_Cnt), "'", "''") & "'"
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07104 = " & Val(様式24HF03WK(68, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07804 = " & Val(様式24HF03WK(69, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H07904 = " & Val(様式24HF03WK(70, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08004 = " & Val(様式24HF03WK(71, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08104 = " & Val(様式24HF03WK(76, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08804 = " & Val(様式24HF03WK(77, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H08904 = " & Val(様式24HF03WK(78, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09004 = " & Val(様式24HF03WK(79, WK_Cnt))
                            WRK_FLD = ","
                            ' The WHERE matches 年度 against the raw pﾈﾝﾄﾞ text, not the yyyyMMdd
                            ' form built for the CONTL lookup, and matches the numeric prefecture
                            ' and insurer numbers taken from rows 1 and 2.
                            WRK_SQL = WRK_SQL & " WHERE "
                            WRK_SQL = WRK_SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                            WRK_SQL = WRK_SQL & " AND 都道府県番号 = " & Val(様式24HF03WK(1, WK_Cnt))
                            WRK_SQL = WRK_SQL & " AND 保険者番号 = " & Val(様式24HF03WK(2, WK_Cnt))
                            ' Each statement runs as soon as its column is built, so an exception
                            ' on a later column stops the walk after earlier columns' statements
                            ' have already been sent.
                            WRK_RTN = DBC.ExecuteSql5(WRK_SQL)

                        End If

                End Select

            Next

            ' True means the walk reached its end, whether or not any column qualified.
            Return True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so a caller running several form routines can see which one failed.
            Throw New Exception("基024F3続国入 " + ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same walk, stop rules and qualifying test as 基024F3続国入, but reads 様式24HF032WK and
    ''' updates 様式24HF032N. Within each 21-row block it takes the rows that method leaves out
    ''' (offsets +5 to +8 and +13 to +20) and adds row 88 as 入力フラグ.
    ''' </summary>
    Public Function 基024F32続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim WRK_SQL As String
        Dim WRK_FLD As String
        Dim WRK_RTN As Integer

        基024F32続国入 = False

        Try

            ' As in the first method, a Nothing array leaves the result False and sends no SQL.
            If 様式24HF032WK Is Nothing Then
                基024F32続国入 = False
                Exit Function
            End If

            WRK_SQL = ""

            For WK_Cnt As Integer = 0 To 様式24HF032WK.GetLength(1) - 1
                If 様式24HF032WK(0, WK_Cnt) Is Nothing Then
                    Exit For
                End If

                If 様式24HF032WK(1, WK_Cnt) = "" Then
                    Exit For
                End If

                Select Case 様式24HF032WK(0, WK_Cnt) '区分（国保、組合、共済、単一）
                    Case Else

                        ' Same lookup and flag test as the first method; the lookup is evaluated
                        ' for every column because And does not short-circuit.
                        If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                            " AND TCD=" & Val(様式24HF032WK(1, WK_Cnt)) & " AND HCD=" & Val(様式24HF032WK(2, WK_Cnt)), 0) = 1 And 様式24HF032WK(3, WK_Cnt) = 2 Then

                            '---------------------------------------------------------------
                            '２　項目にはめる
                            '---------------------------------------------------------------

                            'フィールドのクリア
                            WRK_FLD = ""

                            WRK_FLD = ""

                            ' WRK_SQL is rebuilt from empty for each qualifying column so that
                            ' every statement stands alone.
                            WRK_SQL = ""
                            '-------------------------------------
                            'UPDATE
                            '-------------------------------------
                            WRK_SQL = WRK_SQL & "UPDATE 様式24HF032N"
                            WRK_SQL = WRK_SQL & "   SET "

                            '★UPDATEフィールド
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11101 = " & Val(様式24HF032WK(9, WK_Cnt))
                            ' Block k again starts at row 4 + 21*(k-1). Offsets +5 to +8 go to
                            ' H111k, H118k, H119k and H120k, and offsets +13 to +20 go to H091k,
                            ' H098k, H099k, H100k, H101k, H108k, H109k and H110k. For example,
                            ' block 3 starts at row 46, so row 51 goes to H11103 and row 59 goes
                            ' to H09103.
                            WRK_FLD = ","
                            ' Every item in this statement is numeric through Val, so no value is
                            ' quoted and blank cells become 0.
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11801 = " & Val(様式24HF032WK(10, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11901 = " & Val(様式24HF032WK(11, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H12001 = " & Val(様式24HF032WK(12, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09101 = " & Val(様式24HF032WK(17, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09801 = " & Val(様式24HF032WK(18, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09901 = " & Val(様式24HF032WK(19, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10001 = " & Val(様式24HF032WK(20, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10101 = " & Val(様式24HF032WK(21, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10801 = " & Val(様式24HF032WK(22, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10901 = " & Val(様式24HF032WK(23, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11001 = " & Val(様式24HF032WK(24, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11102 = " & Val(様式24HF032WK(30, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11802 = " & Val(様式24HF032WK(31, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11902 = " & Val(様式24HF032WK(32, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H12002 = " & Val(様式24HF032WK(33, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09102 = " & Val(様式24HF032WK(38, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09802 = " & Val(様式24HF032WK(39, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09902 = " & Val(様式24HF032WK(40, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10002 = " & Val(様式24HF032WK(41, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10102 = " & Val(様式24HF032WK(42, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10802 = " & Val(様式24HF032WK(43, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10902 = " & Val(様式24HF032WK(44, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11002 = " & Val(様式24HF032WK(45, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11103 = " & Val(様式24HF032WK(51, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11803 = " & Val(様式24HF032WK(52, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11903 = " & Val(様式24HF032WK(53, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H12003 = " & Val(様式24HF032WK(54, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09103 = " & Val(様式24HF032WK(59, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09803 = " & Val(様式24HF032WK(60, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09903 = " & Val(様式24HF032WK(61, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10003 = " & Val(様式24HF032WK(62, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10103 = " & Val(様式24HF032WK(63, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10803 = " & Val(様式24HF032WK(64, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10903 = " & Val(様式24HF032WK(65, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11003 = " & Val(様式24HF032WK(66, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11104 = " & Val(様式24HF032WK(72, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11804 = " & Val(様式24HF032WK(73, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11904 = " & Val(様式24HF032WK(74, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H12004 = " & Val(様式24HF032WK(75, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09104 = " & Val(様式24HF032WK(80, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09804 = " & Val(様式24HF032WK(81, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H09904 = " & Val(様式24HF032WK(82, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10004 = " & Val(様式24HF032WK(83, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10104 = " & Val(様式24HF032WK(84, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10804 = " & Val(様式24HF032WK(85, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H10904 = " & Val(様式24HF032WK(86, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & WRK_FLD & "H11004 = " & Val(様式24HF032WK(87, WK_Cnt))
                            WRK_FLD = ","
                            ' Row 88 lies after the fourth block (rows 67 to 87), so 入力フラグ is set
                            ' once per insurer rather than once per block.
                            WRK_SQL = WRK_SQL & WRK_FLD & "入力フラグ = " & Val(様式24HF032WK(88, WK_Cnt))
                            WRK_FLD = ","
                            WRK_SQL = WRK_SQL & " WHERE "
                            ' The key columns match the first method: the raw pﾈﾝﾄﾞ text plus the
                            ' numeric prefecture and insurer numbers from rows 1 and 2.
                            WRK_SQL = WRK_SQL & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                            WRK_SQL = WRK_SQL & " AND 都道府県番号 = " & Val(様式24HF032WK(1, WK_Cnt))
                            WRK_SQL = WRK_SQL & " AND 保険者番号 = " & Val(様式24HF032WK(2, WK_Cnt))
                            ' One statement is executed per qualifying column, in column order.
                            WRK_RTN = DBC.ExecuteSql5(WRK_SQL)

                        End If

                End Select

            Next

            Return True
        Catch ex As Exception
            ' The error is wrapped with this method's name and the original is kept as
            ' InnerException.
            Throw New Exception("基024F32続国入 " + ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Appends one CSV line per matching 様式24HF04 row to pPATH. It reads only the columns for slot
    ''' pINDX and stamps each line with the record number p行. A normal return is always True, and
    ''' any failure is rethrown wrapped.
    ''' </summary>
    Public Function 基FD024F401(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String,
                                 ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim WR_READOLEDB As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim STRDAT As String = ""
        Dim PFLG As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX selects the column set. With pINDX = 3 the query reads H01003, H09103, H21103 and
        ' so on, and each column is aliased without its suffix so the reading code below is the
        ' same for every slot. A pINDX above 99 formats to three digits and names a different
        ' column.
        SQLSTR = SQLSTR & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQLSTR = SQLSTR & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQLSTR = SQLSTR & ",tb1.H211" & pINDX.ToString("00") & " As tb1_H211"
        SQLSTR = SQLSTR & ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        SQLSTR = SQLSTR & ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQLSTR = SQLSTR & ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQLSTR = SQLSTR & ",tb1.H212" & pINDX.ToString("00") & " As tb1_H212"
        SQLSTR = SQLSTR & ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQLSTR = SQLSTR & ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQLSTR = SQLSTR & ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        SQLSTR = SQLSTR & ",tb1.H213" & pINDX.ToString("00") & " As tb1_H213"
        SQLSTR = SQLSTR & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQLSTR = SQLSTR & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQLSTR = SQLSTR & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        SQLSTR = SQLSTR & " from 様式24HF04 As tb1 "

        ' The year is matched as quoted text with single quotes doubled. The prefecture and
        ' insurer numbers pass through Val, so non-numeric input becomes 0 and matches insurer or
        ' prefecture 0.
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The ORDER BY fixes the order of lines when the filter matches more than one row.
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F401 = False
        ' Code page 932 writes the Japanese text as Shift_JIS. The True argument below opens in
        ' append mode, so repeated calls with the same pPATH add to one file.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is opened before the Try, so a failure to open is not wrapped with the method
        ' name, and the Finally does not run for it.
        Dim sw As New StreamWriter(pPATH, True, enc)
        ' PFLG records that the writer is still open, so the Finally closes it only when the
        ' normal path has not already done so.
        PFLG = True

        Try

            ' OUTCNT is a class field reset on each call. The Finally reads it to decide between
            ' deleting an empty file and adding to CHKCNT.
            OUTCNT = 0

            WR_READOLEDB = DBC.ExecuteSql2(SQLSTR)

            If WR_READOLEDB.HasRows Then
                While WR_READOLEDB.Read()
                    ' The year is read as a Date so its two-digit year can be cut out below.
                    ' Option Strict Off allows the implicit conversion, which throws when the
                    ' value is not a date.
                    Dim ダミー年度 As Date = WR_READOLEDB("tb1_年度")
                    Dim tb1_年度 As String = WR_READOLEDB("tb1_年度")
                    Dim tb1_都道府県番号 As String = WR_READOLEDB("tb1_都道府県番号")
                    ' When 保険者マスタ holds an OLDHCD for this insurer other than "0" or empty, that
                    ' value replaces the insurer number in the key. For example, current 512 with
                    ' OLDHCD 37 exports 037, while OLDHCD "0" keeps 512.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & WR_READOLEDB("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' Val followed by ToString("000") pads to three digits; a value above 999
                    ' keeps all its digits and lengthens the key.
                    Dim tb1_保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, WR_READOLEDB("tb1_保険者番号")))).ToString("000")
                    Dim 行番号 As String = p行.ToString("00")

                    STRDAT = ""
                    ' Example key: p行 = 1, year 2023, prefecture 13 and insurer 005 give "4F4" +
                    ' "01" + "23" + "13" + "005" = "4F4012313005", written inside double quotes.
                    STRDAT = STRDAT & """4F4" & 行番号 & ダミー年度.ToString("yyyy").Substring(2, 2) & Val(WR_READOLEDB("tb1_都道府県番号")).ToString("00") & tb1_保険者番号 & """"
                    ' Only the H010 text item is quoted. The other thirteen values follow
                    ' unquoted, in the same order as the SELECT list.
                    STRDAT = STRDAT & ",""" & WR_READOLEDB("tb1_H010") & """"
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H091")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H211")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H092")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H093")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H094")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H212")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H095")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H096")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H097")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H213")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H098")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H099")
                    STRDAT = STRDAT & "," & WR_READOLEDB("tb1_H100")

                    ' CNM_CUT processes the whole line before it is written, and OUTCNT counts the
                    ' lines this call has written.
                    sw.WriteLine(CNM_CUT(STRDAT))
                    OUTCNT += 1
                End While
            End If

            ' Closing here flushes the buffered lines before the Finally checks the file length.
            sw.Close()
            PFLG = False

            ' GoTo leaves the Try through the Finally and then reaches EXIT_P, which sets True. A
            ' thrown exception skips EXIT_P, so this method never returns False.
            GoTo EXIT_P
        Catch ex As Exception
            Throw New Exception("基FD024F401 " + ex.Message, ex)
        Finally
            ' On the exception path the writer is still open and is closed here. The count check
            ' below also runs on that path, so a partial run still adds the lines it already wrote
            ' to CHKCNT.
            If PFLG Then
                sw.Close()
            End If
            ' The writer opens in append mode, so a call that writes no row deletes the file only
            ' when it is still empty, keeping lines earlier calls appended to the same path.
            ' Otherwise this call's row count is added to CHKCNT.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed whether the loop completed or threw; it stays Nothing when
            ' ExecuteSql2 did not return one.
            If WR_READOLEDB IsNot Nothing Then
                WR_READOLEDB.Dispose()
            End If
        End Try
EXIT_P:
        基FD024F401 = True
    End Function

End Class
