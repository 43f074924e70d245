' Writes per-record figures from the shared two-dimensional array 様式21HF32WK into two database
' tables, one UPDATE statement per record. The first array index selects a field and the second
' selects a record. Each of the two functions scans the same columns and checks the CONTL control
' row through ワーク参照2. It then updates only the records whose row 3 holds its own code, 1 for
' 様式21HF32 and 2 for 様式21HF32N. A record with any other code in row 3 is written by neither. Both
' functions expect the array to be filled before they are called.
Option Explicit On

Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Web

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the array is Nothing and True once the scan finishes. Any error in
    ''' parsing, conversion or SQL execution is rethrown with the method name prefixed.
    ''' </summary>
    Public Function 基021F32国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基021F32国入 = False

        ' An exception stops the loop at that column. Updates already run for earlier columns are
        ' not undone here.
        Try

            ' A missing array is reported through the return value rather than an exception, so
            ' callers must check for False.
            If 様式21HF32WK Is Nothing Then
                基021F32国入 = False
                Exit Function
            End If

            Dim SQL As String = ""

            ' Walks the second dimension, so each column i is one record. Field positions are
            ' fixed row numbers in the first dimension.
            For i As Integer = 0 To 様式21HF32WK.GetLength(1) - 1

                ' A column with Nothing in row 0 or an empty row 1 ends the scan. For example, if
                ' columns 0 to 4 are filled and column 5 is blank, later columns are never
                ' processed even if they hold data.
                If 様式21HF32WK(0, i) Is Nothing OrElse 様式21HF32WK(1, i) = "" Then
                    Exit For
                Else
                    Dim w As String = 様式21HF32WK(0, i)
                End If

                ' A column is written only when both hold: the CONTL lookup, keyed by year, TCD
                ' (row 1) and HCD (row 2), returns a value equal to 1, and row 3 equals 1. The
                ' year is reparsed and rendered as eight digits, year-month-day, for NENDO. The
                ' UPDATE below uses the raw year string instead. Because And is used rather than
                ' AndAlso, both CDbl conversions always run. A non-numeric lookup result or row 3
                ' therefore throws and aborts the scan.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF32WK(1, i)) & " AND HCD=" & Val(様式21HF32WK(2, i)), 0)) = 1 And CDbl(様式21HF32WK(3, i)) = 1 Then

                    Dim CMM As String = ""

                    ' CMM and SQL are reset for every matching column because SQL is declared
                    ' outside the loop. Without the reset, the previous statement would be
                    ' prefixed to this one.
                    CMM = ""
                    SQL = ""
                    SQL &= "UPDATE 様式21HF32"
                    ' The trailing space separates SET from the first column name.
                    SQL &= "   SET "

                    ' CMM is empty only for this first assignment, so no leading comma appears.
                    ' Every later assignment is prefixed with ",". Val keeps only the leading
                    ' numeric part, so "12abc" becomes 12 and "" becomes 0, rather than raising an
                    ' error.
                    SQL &= CMM & "H09101 = " & Val(様式21HF32WK(4, i))
                    CMM = ","
                    SQL &= CMM & "H09102 = " & Val(様式21HF32WK(5, i))
                    CMM = ","
                    SQL &= CMM & "H09103 = " & Val(様式21HF32WK(6, i))
                    CMM = ","
                    SQL &= CMM & "H09104 = " & Val(様式21HF32WK(7, i))
                    CMM = ","
                    SQL &= CMM & "H09105 = " & Val(様式21HF32WK(8, i))
                    CMM = ","
                    SQL &= CMM & "H09106 = " & Val(様式21HF32WK(9, i))
                    CMM = ","
                    SQL &= CMM & "H09107 = " & Val(様式21HF32WK(10, i))
                    CMM = ","
                    SQL &= CMM & "H09108 = " & Val(様式21HF32WK(11, i))
                    CMM = ","
                    SQL &= CMM & "H09109 = " & Val(様式21HF32WK(12, i))
                    CMM = ","
                    ' Rows 4 to 12 feed H09101 to H09109. From here rows 67 to 109 feed the
                    ' remaining H columns in order, and rows 13 to 66 are not written by this
                    ' method.
                    SQL &= CMM & "H09801 = " & Val(様式21HF32WK(67, i))
                    CMM = ","
                    SQL &= CMM & "H09802 = " & Val(様式21HF32WK(68, i))
                    CMM = ","
                    SQL &= CMM & "H09803 = " & Val(様式21HF32WK(69, i))
                    CMM = ","
                    SQL &= CMM & "H09804 = " & Val(様式21HF32WK(70, i))
                    CMM = ","
                    SQL &= CMM & "H09805 = " & Val(様式21HF32WK(71, i))
                    CMM = ","
                    SQL &= CMM & "H09806 = " & Val(様式21HF32WK(72, i))
                    CMM = ","
                    SQL &= CMM & "H09807 = " & Val(様式21HF32WK(73, i))
                    CMM = ","
                    SQL &= CMM & "H09808 = " & Val(様式21HF32WK(74, i))
                    CMM = ","
                    SQL &= CMM & "H09809 = " & Val(様式21HF32WK(75, i))
                    CMM = ","
                    SQL &= CMM & "H09901 = " & Val(様式21HF32WK(76, i))
                    CMM = ","
                    SQL &= CMM & "H09902 = " & Val(様式21HF32WK(77, i))
                    CMM = ","
                    SQL &= CMM & "H09903 = " & Val(様式21HF32WK(78, i))
                    CMM = ","
                    SQL &= CMM & "H09904 = " & Val(様式21HF32WK(79, i))
                    CMM = ","
                    SQL &= CMM & "H09905 = " & Val(様式21HF32WK(80, i))
                    CMM = ","
                    SQL &= CMM & "H09906 = " & Val(様式21HF32WK(81, i))
                    CMM = ","
                    SQL &= CMM & "H09907 = " & Val(様式21HF32WK(82, i))
                    CMM = ","
                    SQL &= CMM & "H09908 = " & Val(様式21HF32WK(83, i))
                    CMM = ","
                    SQL &= CMM & "H09909 = " & Val(様式21HF32WK(84, i))
                    CMM = ","
                    SQL &= CMM & "H10001 = " & Val(様式21HF32WK(85, i))
                    CMM = ","
                    SQL &= CMM & "H10002 = " & Val(様式21HF32WK(86, i))
                    CMM = ","
                    SQL &= CMM & "H10003 = " & Val(様式21HF32WK(87, i))
                    CMM = ","
                    SQL &= CMM & "H10004 = " & Val(様式21HF32WK(88, i))
                    CMM = ","
                    SQL &= CMM & "H10005 = " & Val(様式21HF32WK(89, i))
                    CMM = ","
                    SQL &= CMM & "H10006 = " & Val(様式21HF32WK(90, i))
                    CMM = ","
                    SQL &= CMM & "H10007 = " & Val(様式21HF32WK(91, i))
                    CMM = ","
                    SQL &= CMM & "H10008 = " & Val(様式21HF32WK(92, i))
                    CMM = ","
                    SQL &= CMM & "H10009 = " & Val(様式21HF32WK(93, i))
                    CMM = ","
                    SQL &= CMM & "H10101 = " & Val(様式21HF32WK(94, i))
                    CMM = ","
                    SQL &= CMM & "H10102 = " & Val(様式21HF32WK(95, i))
                    CMM = ","
                    SQL &= CMM & "H10103 = " & Val(様式21HF32WK(96, i))
                    CMM = ","
                    SQL &= CMM & "H10104 = " & Val(様式21HF32WK(97, i))
                    CMM = ","
                    SQL &= CMM & "H10801 = " & Val(様式21HF32WK(98, i))
                    CMM = ","
                    SQL &= CMM & "H10802 = " & Val(様式21HF32WK(99, i))
                    CMM = ","
                    SQL &= CMM & "H10803 = " & Val(様式21HF32WK(100, i))
                    CMM = ","
                    SQL &= CMM & "H10804 = " & Val(様式21HF32WK(101, i))
                    CMM = ","
                    SQL &= CMM & "H10901 = " & Val(様式21HF32WK(102, i))
                    CMM = ","
                    SQL &= CMM & "H10902 = " & Val(様式21HF32WK(103, i))
                    CMM = ","
                    SQL &= CMM & "H10903 = " & Val(様式21HF32WK(104, i))
                    CMM = ","
                    SQL &= CMM & "H10904 = " & Val(様式21HF32WK(105, i))
                    CMM = ","
                    SQL &= CMM & "H11001 = " & Val(様式21HF32WK(106, i))
                    CMM = ","
                    SQL &= CMM & "H11002 = " & Val(様式21HF32WK(107, i))
                    CMM = ","
                    SQL &= CMM & "H11003 = " & Val(様式21HF32WK(108, i))
                    CMM = ","
                    SQL &= CMM & "H11004 = " & Val(様式21HF32WK(109, i))
                    CMM = ","
                    ' Row 110 sets 入力フラグ and is the last SET item.
                    SQL &= CMM & "入力フラグ = " & Val(様式21HF32WK(110, i))
                    CMM = ","
                    ' The leading space is needed because the last SET value ends without one.
                    SQL &= " WHERE "
                    ' Single quotes in the year are doubled so the string literal stays closed.
                    ' The year is compared exactly as passed, not in the eight-digit form used for
                    ' CONTL.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' Uses the same Val(row 1) and Val(row 2) keys as the CONTL lookup. For
                    ' example, a record with row 1 = "13" and row 2 = "130001" updates the row
                    ' where 都道府県番号 = 13 and 保険者番号 = 130001.
                    SQL &= " AND 都道府県番号 = " & Val(様式21HF32WK(1, i))
                    SQL &= " AND 保険者番号 = " & Val(様式21HF32WK(2, i))

                    ' Each statement is executed at once, per record, rather than batched after
                    ' the loop.
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next

            基021F32国入 = True

        Catch ex As Exception
            ' The original exception is kept as InnerException. The method name in the message
            ' shows which of the two functions failed.
            Throw New Exception("基021F32国入 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Mirrors 基021F32国入 with the same scan, stop rule, CONTL check and column mapping. It differs
    ''' only in selecting records whose row 3 equals 2 and writing them to 様式21HF32N. Its return
    ''' value and error wrapping follow the same rules.
    ''' </summary>
    Public Function 基021F32続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基021F32続国入 = False

        Try

            If 様式21HF32WK Is Nothing Then
                基021F32続国入 = False
                Exit Function
            End If

            Dim SQL As String = ""

            ' Scans the same columns as 基021F32国入 and stops at the same first blank column.
            For i As Integer = 0 To 様式21HF32WK.GetLength(1) - 1

                If 様式21HF32WK(0, i) Is Nothing OrElse 様式21HF32WK(1, i) = "" Then
                    Exit For
                Else
                    Dim w As String = 様式21HF32WK(0, i)
                End If

                ' Here row 3 must equal 2. A record therefore goes to exactly one of the two
                ' tables if its code is 1 or 2, and is skipped by both otherwise.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF32WK(1, i)) & " AND HCD=" & Val(様式21HF32WK(2, i)), 0)) = 1 And CDbl(様式21HF32WK(3, i)) = 2 Then

                    Dim CMM As String = ""

                    CMM = ""
                    SQL = ""
                    ' The target table is the only change in the statement text. The SET list and
                    ' WHERE keys match the 様式21HF32 update exactly.
                    SQL &= "UPDATE 様式21HF32N"
                    SQL &= "   SET "

                    SQL &= CMM & "H09101 = " & Val(様式21HF32WK(4, i))
                    CMM = ","
                    SQL &= CMM & "H09102 = " & Val(様式21HF32WK(5, i))
                    CMM = ","
                    SQL &= CMM & "H09103 = " & Val(様式21HF32WK(6, i))
                    CMM = ","
                    SQL &= CMM & "H09104 = " & Val(様式21HF32WK(7, i))
                    CMM = ","
                    SQL &= CMM & "H09105 = " & Val(様式21HF32WK(8, i))
                    CMM = ","
                    SQL &= CMM & "H09106 = " & Val(様式21HF32WK(9, i))
                    CMM = ","
                    SQL &= CMM & "H09107 = " & Val(様式21HF32WK(10, i))
                    CMM = ","
                    SQL &= CMM & "H09108 = " & Val(様式21HF32WK(11, i))
                    CMM = ","
                    SQL &= CMM & "H09109 = " & Val(様式21HF32WK(12, i))
                    CMM = ","
                    ' As in the other function, the mapping jumps from row 12 to row 67, and rows
                    ' 13 to 66 are left untouched.
                    SQL &= CMM & "H09801 = " & Val(様式21HF32WK(67, i))
                    CMM = ","
                    SQL &= CMM & "H09802 = " & Val(様式21HF32WK(68, i))
                    CMM = ","
                    SQL &= CMM & "H09803 = " & Val(様式21HF32WK(69, i))
                    CMM = ","
                    SQL &= CMM & "H09804 = " & Val(様式21HF32WK(70, i))
                    CMM = ","
                    SQL &= CMM & "H09805 = " & Val(様式21HF32WK(71, i))
                    CMM = ","
                    SQL &= CMM & "H09806 = " & Val(様式21HF32WK(72, i))
                    CMM = ","
                    SQL &= CMM & "H09807 = " & Val(様式21HF32WK(73, i))
                    CMM = ","
                    SQL &= CMM & "H09808 = " & Val(様式21HF32WK(74, i))
                    CMM = ","
                    SQL &= CMM & "H09809 = " & Val(様式21HF32WK(75, i))
                    CMM = ","
                    SQL &= CMM & "H09901 = " & Val(様式21HF32WK(76, i))
                    CMM = ","
                    SQL &= CMM & "H09902 = " & Val(様式21HF32WK(77, i))
                    CMM = ","
                    SQL &= CMM & "H09903 = " & Val(様式21HF32WK(78, i))
                    CMM = ","
                    SQL &= CMM & "H09904 = " & Val(様式21HF32WK(79, i))
                    CMM = ","
                    SQL &= CMM & "H09905 = " & Val(様式21HF32WK(80, i))
                    CMM = ","
                    SQL &= CMM & "H09906 = " & Val(様式21HF32WK(81, i))
                    CMM = ","
                    SQL &= CMM & "H09907 = " & Val(様式21HF32WK(82, i))
                    CMM = ","
                    SQL &= CMM & "H09908 = " & Val(様式21HF32WK(83, i))
                    CMM = ","
                    SQL &= CMM & "H09909 = " & Val(様式21HF32WK(84, i))
                    CMM = ","
                    SQL &= CMM & "H10001 = " & Val(様式21HF32WK(85, i))
                    CMM = ","
                    SQL &= CMM & "H10002 = " & Val(様式21HF32WK(86, i))
                    CMM = ","
                    SQL &= CMM & "H10003 = " & Val(様式21HF32WK(87, i))
                    CMM = ","
                    SQL &= CMM & "H10004 = " & Val(様式21HF32WK(88, i))
                    CMM = ","
                    SQL &= CMM & "H10005 = " & Val(様式21HF32WK(89, i))
                    CMM = ","
                    SQL &= CMM & "H10006 = " & Val(様式21HF32WK(90, i))
                    CMM = ","
                    SQL &= CMM & "H10007 = " & Val(様式21HF32WK(91, i))
                    CMM = ","
                    SQL &= CMM & "H10008 = " & Val(様式21HF32WK(92, i))
                    CMM = ","
                    SQL &= CMM & "H10009 = " & Val(様式21HF32WK(93, i))
                    CMM = ","
                    SQL &= CMM & "H10101 = " & Val(様式21HF32WK(94, i))
                    CMM = ","
                    SQL &= CMM & "H10102 = " & Val(様式21HF32WK(95, i))
                    CMM = ","
                    SQL &= CMM & "H10103 = " & Val(様式21HF32WK(96, i))
                    CMM = ","
                    SQL &= CMM & "H10104 = " & Val(様式21HF32WK(97, i))
                    CMM = ","
                    SQL &= CMM & "H10801 = " & Val(様式21HF32WK(98, i))
                    CMM = ","
                    SQL &= CMM & "H10802 = " & Val(様式21HF32WK(99, i))
                    CMM = ","
                    SQL &= CMM & "H10803 = " & Val(様式21HF32WK(100, i))
                    CMM = ","
                    SQL &= CMM & "H10804 = " & Val(様式21HF32WK(101, i))
                    CMM = ","
                    SQL &= CMM & "H10901 = " & Val(様式21HF32WK(102, i))
                    CMM = ","
                    SQL &= CMM & "H10902 = " & Val(様式21HF32WK(103, i))
                    CMM = ","
                    SQL &= CMM & "H10903 = " & Val(様式21HF32WK(104, i))
                    CMM = ","
                    SQL &= CMM & "H10904 = " & Val(様式21HF32WK(105, i))
                    CMM = ","
                    SQL &= CMM & "H11001 = " & Val(様式21HF32WK(106, i))
                    CMM = ","
                    SQL &= CMM & "H11002 = " & Val(様式21HF32WK(107, i))
                    CMM = ","
                    SQL &= CMM & "H11003 = " & Val(様式21HF32WK(108, i))
                    CMM = ","
                    SQL &= CMM & "H11004 = " & Val(様式21HF32WK(109, i))
                    CMM = ","
                    SQL &= CMM & "入力フラグ = " & Val(様式21HF32WK(110, i))
                    CMM = ","
                    SQL &= " WHERE "
                    ' The raw year is matched here with quotes doubled, while the CONTL check uses
                    ' its parsed eight-digit form.
                    SQL &= "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL &= " AND 都道府県番号 = " & Val(様式21HF32WK(1, i))
                    SQL &= " AND 保険者番号 = " & Val(様式21HF32WK(2, i))

                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next

            基021F32続国入 = True

        Catch ex As Exception
            ' The prefix names this function, which distinguishes its failures from those of
            ' 基021F32国入.
            Throw New Exception("基021F32続国入 " & ex.Message, ex)
        End Try

    End Function

End Class
