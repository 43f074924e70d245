' Copies figures from a two-dimensional work array into matching rows of the 様式23HF012 table, one
' column of the array per record. For each record, a lookup through ワーク参照2 on the CONTL work table
' must return 1 and the record's own flag must equal 1. Only then is one UPDATE statement built
' and run through DBC.ExecuteSql5. The array must already be filled before the call; here it is
' only read.
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the work array is Nothing, and True once the loop has finished. Any
    ''' failure, including a year that Date.Parse cannot read, is rethrown with the method name in
    ''' front of the message.
    ''' </summary>
    Public Function 基023F12国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基023F12国入 = False
        Try
            ' A missing array is the one case that leaves the result False without an exception.
            If 様式23HF012W Is Nothing Then Exit Function

            Dim strsql As String = ""
            ' Separator written before each SET item. It is empty for the first assignment and a
            ' comma for every later one, so the list never starts with a comma.
            Dim wﾎｹﾝｼｬ As String
            ' The second dimension indexes records and the first indexes fields, so GetLength(1)
            ' is the record count.
            For i As Integer = 0 To 様式23HF012W.GetLength(1) - 1
                ' The first record with no field 0, or with an empty field 1, ends the whole pass,
                ' and records after it are never looked at.
                If 様式23HF012W(0, i) Is Nothing Then Exit For
                If 様式23HF012W(1, i) = "" Then Exit For

                ' The lookup gets the year reformatted as yyyyMMdd, and TCD and HCD come from
                ' fields 1 and 2 through Val. Val turns non-numeric text into 0, for example
                ' Val("12abc") = 12 and Val("") = 0. Because the test uses And rather than
                ' AndAlso, the lookup runs even when field 3 is not 1.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式23HF012W(1, i)) _
                    & " AND HCD=" & Val(様式23HF012W(2, i)), 0) = 1 And 様式23HF012W(3, i) = 1 Then
                    ' Reset per record so each statement starts from an empty SET list.
                    wﾎｹﾝｼｬ = ""
                    wﾎｹﾝｼｬ = ""
                    strsql = ""
                    strsql += "UPDATE 様式23HF012"
                    strsql += "   SET "
                    ' Fields 4 to 59 map in order onto eight groups of seven columns, H053 through
                    ' H060 with suffixes 01 to 07. For example, field 11 is the first of the
                    ' second group and goes to H05401, and field 59 goes to H06007.
                    strsql += wﾎｹﾝｼｬ & "H05301 = " & Val(様式23HF012W(4, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05302 = " & Val(様式23HF012W(5, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05303 = " & Val(様式23HF012W(6, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05304 = " & Val(様式23HF012W(7, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05305 = " & Val(様式23HF012W(8, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05306 = " & Val(様式23HF012W(9, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05307 = " & Val(様式23HF012W(10, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05401 = " & Val(様式23HF012W(11, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05402 = " & Val(様式23HF012W(12, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05403 = " & Val(様式23HF012W(13, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05404 = " & Val(様式23HF012W(14, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05405 = " & Val(様式23HF012W(15, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05406 = " & Val(様式23HF012W(16, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05407 = " & Val(様式23HF012W(17, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05501 = " & Val(様式23HF012W(18, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05502 = " & Val(様式23HF012W(19, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05503 = " & Val(様式23HF012W(20, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05504 = " & Val(様式23HF012W(21, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05505 = " & Val(様式23HF012W(22, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05506 = " & Val(様式23HF012W(23, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05507 = " & Val(様式23HF012W(24, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05601 = " & Val(様式23HF012W(25, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05602 = " & Val(様式23HF012W(26, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05603 = " & Val(様式23HF012W(27, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05604 = " & Val(様式23HF012W(28, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05605 = " & Val(様式23HF012W(29, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05606 = " & Val(様式23HF012W(30, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05607 = " & Val(様式23HF012W(31, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05701 = " & Val(様式23HF012W(32, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05702 = " & Val(様式23HF012W(33, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05703 = " & Val(様式23HF012W(34, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05704 = " & Val(様式23HF012W(35, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05705 = " & Val(様式23HF012W(36, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05706 = " & Val(様式23HF012W(37, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05707 = " & Val(様式23HF012W(38, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05801 = " & Val(様式23HF012W(39, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05802 = " & Val(様式23HF012W(40, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05803 = " & Val(様式23HF012W(41, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05804 = " & Val(様式23HF012W(42, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05805 = " & Val(様式23HF012W(43, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05806 = " & Val(様式23HF012W(44, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05807 = " & Val(様式23HF012W(45, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05901 = " & Val(様式23HF012W(46, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05902 = " & Val(様式23HF012W(47, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05903 = " & Val(様式23HF012W(48, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05904 = " & Val(様式23HF012W(49, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05905 = " & Val(様式23HF012W(50, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05906 = " & Val(様式23HF012W(51, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H05907 = " & Val(様式23HF012W(52, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06001 = " & Val(様式23HF012W(53, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06002 = " & Val(様式23HF012W(54, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06003 = " & Val(様式23HF012W(55, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06004 = " & Val(様式23HF012W(56, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06005 = " & Val(様式23HF012W(57, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06006 = " & Val(様式23HF012W(58, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H06007 = " & Val(様式23HF012W(59, i))
                    wﾎｹﾝｼｬ = ","
                    ' The group columns H053I to H060I take fields 116 to 123, one per group.
                    ' Fields 60 to 115 are not read by this method.
                    strsql += wﾎｹﾝｼｬ & "H053I = " & Val(様式23HF012W(116, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H054I = " & Val(様式23HF012W(117, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H055I = " & Val(様式23HF012W(118, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H056I = " & Val(様式23HF012W(119, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H057I = " & Val(様式23HF012W(120, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H058I = " & Val(様式23HF012W(121, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H059I = " & Val(様式23HF012W(122, i))
                    wﾎｹﾝｼｬ = ","
                    strsql += wﾎｹﾝｼｬ & "H060I = " & Val(様式23HF012W(123, i))
                    wﾎｹﾝｼｬ = ","
                    ' After the last SET item the separator is not used again, so the comma left
                    ' in it has no effect on the statement.
                    strsql += " WHERE "
                    ' The year is matched as the caller's raw text, not in the yyyyMMdd form used
                    ' for the lookup. Single quotes are doubled so the value stays inside the SQL
                    ' string literal.
                    strsql += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    ' The row keys reuse the same Val values as the lookup's TCD and HCD, so the
                    ' row updated is the one that passed the check.
                    strsql += " AND 都道府県番号 = " & Val(様式23HF012W(1, i))
                    strsql += " AND 保険者番号 = " & Val(様式23HF012W(2, i))
                    ' Each qualifying record is written as soon as its statement is built. If a
                    ' later record throws, the updates already run are not undone here.
                    DBC.ExecuteSql5(strsql)
                End If

            Next
            基023F12国入 = True
        Catch ex As Exception
            ' The inner exception is kept, so the original error and stack remain available to
            ' callers.
            Throw New Exception("基023F12国入 " & ex.Message, ex)
        End Try
    End Function

End Class
