' Loads a Shift-JIS CSV of totals into the shared two-dimensional string table 様式21HF43WK, one row
' per CSV line, and later writes those rows to two database tables as UPDATE statements. Rows live
' in the second dimension, so each new line can be appended with ReDim Preserve. Columns 1 and 2
' of a row hold the prefecture and insurer numbers that key each UPDATE. The expected order is
' 基021F43国WKIN for a file, then 基021F43国WK_DIV to stamp that file's rows with a division in column
' 3, possibly repeated for another file and division. After that, 基021F43国入 writes rows of
' division 1 to 様式21HF43, and 基021F43続国入 writes rows of division 2 to 様式21HF43N, each only where
' ワーク参照2 returns 1.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' 基金３の医療費総括票ワークファイルの入力
    ''' </summary>
    ''' <param name="gFILE">GET FILE</param>
    ''' <returns></returns>
    Public Function 基021F43国WKIN(ByVal gFILE As String) As Boolean
        ' s is the number of lines read minus one, and t is the row where this file's first line
        ' lands, so each line is written to row s + t.
        Dim s As Integer, t As Integer
        Dim fn As Integer
        Dim tmpSTR As String
        Dim i As Integer
        ' Declared outside the Try so the Finally block can close the parser when reading fails
        ' part way.
        Dim tftp As FileIO.TextFieldParser = Nothing

        基021F43国WKIN = False

        Try
            ' A missing file returns False and leaves the table untouched.
            If File.Exists(gFILE) = False Then
                基021F43国WKIN = False
                Exit Function
            End If

            s = -1
            t = 0
            ' Code page 932 is Shift-JIS. The parser splits on commas and, by its default, returns
            ' quoted fields without their enclosing quotes.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            tftp = New FileIO.TextFieldParser(gFILE, enc)
            ' 区切り文字形式を設定
            tftp.TextFieldType = FileIO.FieldType.Delimited
            ' 区切り文字を,に設定
            tftp.SetDelimiters(",")
            ' Rows are the second dimension because ReDim Preserve may only resize the last one. A
            ' first load makes a single empty row with bounds (300, 0) and writes from row 0.
            If 様式21HF43WK Is Nothing Then
                ReDim 様式21HF43WK(300, 0)
                t = 0
            Else
                ' This adds one row slot for the first CSV line. With 5 rows already held (0 to
                ' 4), the table grows to 6 and t = 5. An empty file gives this slot back after
                ' reading, because the write loops stop at a Nothing in column 0.
                ReDim Preserve 様式21HF43WK(300, 様式21HF43WK.GetLength(1))
                t = 様式21HF43WK.GetLength(1) - 1
            End If

            '' CSVファイルの終端までを読み込み
            Do Until tftp.EndOfData
                '' 1行読み込み
                Dim wstr() As String = tftp.ReadFields()

                ' stCsv gets 500 filled entries, so a short line reads as empty strings instead of
                ' going out of range, and the highest field used is 166. Commas, single quotes and
                ' semicolons are removed from every field, so a quoted field "1,234" becomes 1234.
                Dim stCsv() As String = Nothing
                ReDim stCsv(500)
                For i = 0 To 500 - 1
                    If i <= wstr.Length - 1 Then
                        stCsv(i) = wstr(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        stCsv(i) = ""
                    End If
                Next

                ' The first line (s = 0) reuses the slot made before the loop, and every later
                ' line adds one row first. Example: with t = 5, line one goes to row 5, while
                ' lines two and three grow the table and land in rows 6 and 7.
                s = s + 1

                If s > 0 Then
                    ReDim Preserve 様式21HF43WK(300, 様式21HF43WK.GetLength(1))
                End If

                ' Each group of three consecutive CSV fields goes to columns four apart, one
                ' offset per category. Fields 17, 18 and 19 go to columns 4, 8 and 12 for 医科, and
                ' fields 50, 51 and 52 go to 5, 9 and 13 for 歯科. The ２医科 and ３医科 blocks take
                ' offsets 6 and 7. The meal blocks go to 52 to 54 and 58 to 60. Values are trimmed
                ' at the end and lose any double quotes.
                Dim i1, i2 As Integer
                ' Every column of the new row starts as "". Column 0 therefore holds "" rather
                ' than Nothing, and column 3 stays "" until 基021F43国WK_DIV fills it.
                For i1 = 0 To 様式21HF43WK.GetLength(0) - 1
                    様式21HF43WK(i1, s + t) = ""
                Next

                ' 都道府県番号()
                様式21HF43WK(1, s + t) = stCsv(1).TrimEnd.Replace("""", "")
                ' 保険者番号()
                様式21HF43WK(2, s + t) = stCsv(2).TrimEnd.Replace("""", "")
                ' 医科                             
                様式21HF43WK(4, s + t) = stCsv(17).TrimEnd.Replace("""", "")
                様式21HF43WK(8, s + t) = stCsv(18).TrimEnd.Replace("""", "")
                様式21HF43WK(12, s + t) = stCsv(19).TrimEnd.Replace("""", "")
                様式21HF43WK(28, s + t) = stCsv(33).TrimEnd.Replace("""", "")
                様式21HF43WK(32, s + t) = stCsv(34).TrimEnd.Replace("""", "")
                様式21HF43WK(36, s + t) = stCsv(35).TrimEnd.Replace("""", "")

                ' 歯科
                様式21HF43WK(5, s + t) = stCsv(50).TrimEnd.Replace("""", "")
                様式21HF43WK(9, s + t) = stCsv(51).TrimEnd.Replace("""", "")
                様式21HF43WK(13, s + t) = stCsv(52).TrimEnd.Replace("""", "")
                様式21HF43WK(29, s + t) = stCsv(66).TrimEnd.Replace("""", "")
                様式21HF43WK(33, s + t) = stCsv(67).TrimEnd.Replace("""", "")
                様式21HF43WK(37, s + t) = stCsv(68).TrimEnd.Replace("""", "")

                ' ２医科
                様式21HF43WK(6, s + t) = stCsv(83).TrimEnd.Replace("""", "")
                様式21HF43WK(10, s + t) = stCsv(84).TrimEnd.Replace("""", "")
                様式21HF43WK(14, s + t) = stCsv(85).TrimEnd.Replace("""", "")
                様式21HF43WK(30, s + t) = stCsv(99).TrimEnd.Replace("""", "")
                様式21HF43WK(34, s + t) = stCsv(100).TrimEnd.Replace("""", "")
                様式21HF43WK(38, s + t) = stCsv(101).TrimEnd.Replace("""", "")

                ' ３医科
                様式21HF43WK(7, s + t) = stCsv(116).TrimEnd.Replace("""", "")
                様式21HF43WK(11, s + t) = stCsv(117).TrimEnd.Replace("""", "")
                様式21HF43WK(15, s + t) = stCsv(118).TrimEnd.Replace("""", "")
                様式21HF43WK(31, s + t) = stCsv(132).TrimEnd.Replace("""", "")
                様式21HF43WK(35, s + t) = stCsv(133).TrimEnd.Replace("""", "")
                様式21HF43WK(39, s + t) = stCsv(134).TrimEnd.Replace("""", "")

                ' 医科食費                         
                様式21HF43WK(52, s + t) = stCsv(148).TrimEnd.Replace("""", "")
                様式21HF43WK(53, s + t) = stCsv(149).TrimEnd.Replace("""", "")
                様式21HF43WK(54, s + t) = stCsv(150).TrimEnd.Replace("""", "")

                ' ２医科食費
                様式21HF43WK(58, s + t) = stCsv(164).TrimEnd.Replace("""", "")
                様式21HF43WK(59, s + t) = stCsv(165).TrimEnd.Replace("""", "")
                様式21HF43WK(60, s + t) = stCsv(166).TrimEnd.Replace("""", "")

            Loop

            ' Closes the file before the table is trimmed; the Finally block closes it again on
            ' every exit path.
            tftp.Close()

            ' s stays -1 only when the file had no lines. In that case the empty slot added before
            ' the loop is removed, and the row count goes back to t.
            If s < 0 Then
                ReDim Preserve 様式21HF43WK(300, t - 1)
            End If

            ' True means at least one line was loaded; an empty file returns False even though it
            ' exists.
            If s >= 0 Then

                基021F43国WKIN = True
            End If

            Exit Function
        Catch ex As Exception
            ' Any failure, such as a malformed CSV line, is rethrown with the method name prefixed
            ' and the original kept as the inner exception.
            Throw New Exception("基021F43国WKIN " & ex.Message, ex)
        Finally
            If tftp IsNot Nothing Then tftp.Close()
        End Try

    End Function

    ''' <summary>
    ''' 区分が空欄の行に、振り分ける際の区分を設定する
    ''' </summary>
    ''' <param name="gDIV">振り分ける際の区分</param>
    ''' <returns></returns>
    Public Function 基021F43国WK_DIV(ByVal gDIV As String) As Boolean
        Dim i As Integer
        基021F43国WK_DIV = False
        Try
            ' Every row whose column 3 is still empty gets gDIV, so rows that already carry a
            ' division from an earlier call keep it. Example: load file A and call with "1", then
            ' load file B and call with "2". A's rows stay 1 and only B's rows become 2. The table
            ' must already exist, since GetLength on Nothing raises an exception.
            For i = 0 To 様式21HF43WK.GetLength(1) - 1
                If 様式21HF43WK(3, i) = "" Then
                    様式21HF43WK(3, i) = gDIV
                End If
            Next
            基021F43国WK_DIV = True
        Catch ex As Exception
            Throw New Exception("基021F43国WK_DIV " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends one UPDATE to 様式21HF43 for each loaded row whose division is 1 and for which ワーク参照2
    ''' returns 1. It returns False without touching the database when nothing has been loaded, and
    ''' True after the loop.
    ''' </summary>
    Public Function 基021F43国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim sql As String = ""
        基021F43国入 = False
        Dim buf As Integer

        Try
            If 様式21HF43WK Is Nothing Then
                Exit Function
            End If

            Dim i As Integer, nendo As String

            For i = 0 To 様式21HF43WK.GetLength(1) - 1
                ' Processing stops at the first row whose column 0 is Nothing (a slot never
                ' filled) or whose prefecture number is empty. Rows after it are not written even
                ' if they hold data.
                If 様式21HF43WK(0, i) Is Nothing Then
                    Exit For
                End If

                If 様式21HF43WK(1, i) = "" Then
                    Exit For
                End If

                nendo = 様式21HF43WK(0, i)

                ' And does not short-circuit, so ワーク参照2 is called for every row whatever its
                ' division. The lookup formats pﾈﾝﾄﾞ through DateTime.Parse as yyyyMMdd, so a
                ' value that does not parse as a date ends the whole run with an exception. Val
                ' turns key texts into numbers, so "013" is sent as 13 and an empty value as 0.
                ' Column 3 is compared with the number 1, so the text "1" matches.
                If ワーク参照2("CONTL", "SEL", _
                         "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF43WK(1, i)) & " AND HCD=" & Val(様式21HF43WK(2, i)), 0) = 1 And 様式21HF43WK(3, i) = 1 Then
                    Dim io, v, c As String

                    ' 突合処理―項目値更新
                    io = ""
                    v = ""
                    c = ""

                    sql = ""
                    sql = "UPDATE 様式21HF43"
                    sql = sql & "   SET "
                    ' io is the separator written before each assignment: empty before the first,
                    ' so SET gets no leading comma, then a comma before each later one. Each value
                    ' passes through Val, so an empty column writes 0. Trace: CSV field 17 "1,234"
                    ' is stored as 1234 in column 4 and written as H17201 = 1234.
                    sql = sql & io & "H17201 = " & Val(様式21HF43WK(4, i))
                    io = ","
                    sql = sql & io & "H17202 = " & Val(様式21HF43WK(5, i))
                    io = ","
                    sql = sql & io & "H17203 = " & Val(様式21HF43WK(6, i))
                    io = ","
                    sql = sql & io & "H17204 = " & Val(様式21HF43WK(7, i))
                    io = ","
                    sql = sql & io & "H17501 = " & Val(様式21HF43WK(8, i))
                    io = ","
                    sql = sql & io & "H17502 = " & Val(様式21HF43WK(9, i))
                    io = ","
                    sql = sql & io & "H17503 = " & Val(様式21HF43WK(10, i))
                    io = ","
                    sql = sql & io & "H17504 = " & Val(様式21HF43WK(11, i))
                    io = ","
                    sql = sql & io & "H17801 = " & Val(様式21HF43WK(12, i))
                    io = ","
                    sql = sql & io & "H17802 = " & Val(様式21HF43WK(13, i))
                    io = ","
                    sql = sql & io & "H17803 = " & Val(様式21HF43WK(14, i))
                    io = ","
                    sql = sql & io & "H17804 = " & Val(様式21HF43WK(15, i))
                    io = ","
                    sql = sql & io & "H19201 = " & Val(様式21HF43WK(28, i))
                    io = ","
                    sql = sql & io & "H19202 = " & Val(様式21HF43WK(29, i))
                    io = ","
                    sql = sql & io & "H19203 = " & Val(様式21HF43WK(30, i))
                    io = ","
                    sql = sql & io & "H19204 = " & Val(様式21HF43WK(31, i))
                    io = ","
                    sql = sql & io & "H19501 = " & Val(様式21HF43WK(32, i))
                    io = ","
                    sql = sql & io & "H19502 = " & Val(様式21HF43WK(33, i))
                    io = ","
                    sql = sql & io & "H19503 = " & Val(様式21HF43WK(34, i))
                    io = ","
                    sql = sql & io & "H19504 = " & Val(様式21HF43WK(35, i))
                    io = ","
                    sql = sql & io & "H19801 = " & Val(様式21HF43WK(36, i))
                    io = ","
                    sql = sql & io & "H19802 = " & Val(様式21HF43WK(37, i))
                    io = ","
                    sql = sql & io & "H19803 = " & Val(様式21HF43WK(38, i))
                    io = ","
                    sql = sql & io & "H19804 = " & Val(様式21HF43WK(39, i))
                    io = ","
                    ' Column 40 is not among the columns 基021F43国WKIN fills, so rows loaded by it
                    ' write 0 here.
                    sql = sql & io & "H20201 = " & Val(様式21HF43WK(40, i))
                    io = ","
                    sql = sql & io & "H172I = " & Val(様式21HF43WK(52, i))
                    io = ","
                    sql = sql & io & "H175I = " & Val(様式21HF43WK(53, i))
                    io = ","
                    sql = sql & io & "H178I = " & Val(様式21HF43WK(54, i))
                    io = ","
                    sql = sql & io & "H192I = " & Val(様式21HF43WK(58, i))
                    io = ","
                    sql = sql & io & "H195I = " & Val(様式21HF43WK(59, i))
                    io = ","
                    sql = sql & io & "H198I = " & Val(様式21HF43WK(60, i))
                    io = ","

                    sql = sql & " WHERE "
                    ' The 年度 filter uses pﾈﾝﾄﾞ exactly as passed, not the yyyyMMdd text used in
                    ' the lookup above.
                    sql = sql & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    ' Prefecture and insurer numbers go through Val, matching the TCD and HCD
                    ' values used in the lookup.
                    sql = sql & " AND 都道府県番号 = " & Val(様式21HF43WK(1, i))
                    sql = sql & " AND 保険者番号 = " & Val(様式21HF43WK(2, i))

                    buf = DBC.ExecuteSql5(sql)
                End If

            Next i

            基021F43国入 = True

            Exit Function
        Catch ex As Exception
            Throw New Exception("基021F43国入 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same steps as 基021F43国入, but for rows whose division is 2, with the UPDATE sent to 様式21HF43N
    ''' using the same column list and key.
    ''' </summary>
    Public Function 基021F43続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim sql As String = ""
        基021F43続国入 = False
        Dim buf As Integer

        Try
            If 様式21HF43WK Is Nothing Then
                Exit Function
            End If

            Dim i As Integer, nendo As String

            For i = 0 To 様式21HF43WK.GetLength(1) - 1
                If 様式21HF43WK(0, i) Is Nothing Then
                    Exit For
                End If

                If 様式21HF43WK(1, i) = "" Then
                    Exit For
                End If

                nendo = 様式21HF43WK(0, i)

                ' Comparing with 2 here and 1 in 基021F43国入 sends each row to at most one table; a
                ' row with any other division is written by neither.
                If ワーク参照2("CONTL", "SEL", _
                         "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF43WK(1, i)) & " AND HCD=" & Val(様式21HF43WK(2, i)), 0) = 1 And 様式21HF43WK(3, i) = 2 Then
                    Dim io, v, c As String

                    ' 突合処理―項目値更新
                    io = ""
                    v = ""
                    c = ""

                    sql = ""
                    sql = "UPDATE 様式21HF43N"
                    sql = sql & "   SET "
                    sql = sql & io & "H17201 = " & Val(様式21HF43WK(4, i))
                    io = ","
                    sql = sql & io & "H17202 = " & Val(様式21HF43WK(5, i))
                    io = ","
                    sql = sql & io & "H17203 = " & Val(様式21HF43WK(6, i))
                    io = ","
                    sql = sql & io & "H17204 = " & Val(様式21HF43WK(7, i))
                    io = ","
                    sql = sql & io & "H17501 = " & Val(様式21HF43WK(8, i))
                    io = ","
                    sql = sql & io & "H17502 = " & Val(様式21HF43WK(9, i))
                    io = ","
                    sql = sql & io & "H17503 = " & Val(様式21HF43WK(10, i))
                    io = ","
                    sql = sql & io & "H17504 = " & Val(様式21HF43WK(11, i))
                    io = ","
                    sql = sql & io & "H17801 = " & Val(様式21HF43WK(12, i))
                    io = ","
                    sql = sql & io & "H17802 = " & Val(様式21HF43WK(13, i))
                    io = ","
                    sql = sql & io & "H17803 = " & Val(様式21HF43WK(14, i))
                    io = ","
                    sql = sql & io & "H17804 = " & Val(様式21HF43WK(15, i))
                    io = ","
                    sql = sql & io & "H19201 = " & Val(様式21HF43WK(28, i))
                    io = ","
                    sql = sql & io & "H19202 = " & Val(様式21HF43WK(29, i))
                    io = ","
                    sql = sql & io & "H19203 = " & Val(様式21HF43WK(30, i))
                    io = ","
                    sql = sql & io & "H19204 = " & Val(様式21HF43WK(31, i))
                    io = ","
                    sql = sql & io & "H19501 = " & Val(様式21HF43WK(32, i))
                    io = ","
                    sql = sql & io & "H19502 = " & Val(様式21HF43WK(33, i))
                    io = ","
                    sql = sql & io & "H19503 = " & Val(様式21HF43WK(34, i))
                    io = ","
                    sql = sql & io & "H19504 = " & Val(様式21HF43WK(35, i))
                    io = ","
                    sql = sql & io & "H19801 = " & Val(様式21HF43WK(36, i))
                    io = ","
                    sql = sql & io & "H19802 = " & Val(様式21HF43WK(37, i))
                    io = ","
                    sql = sql & io & "H19803 = " & Val(様式21HF43WK(38, i))
                    io = ","
                    sql = sql & io & "H19804 = " & Val(様式21HF43WK(39, i))
                    io = ","
                    sql = sql & io & "H20201 = " & Val(様式21HF43WK(40, i))
                    io = ","
                    sql = sql & io & "H172I = " & Val(様式21HF43WK(52, i))
                    io = ","
                    sql = sql & io & "H175I = " & Val(様式21HF43WK(53, i))
                    io = ","
                    sql = sql & io & "H178I = " & Val(様式21HF43WK(54, i))
                    io = ","
                    sql = sql & io & "H192I = " & Val(様式21HF43WK(58, i))
                    io = ","
                    sql = sql & io & "H195I = " & Val(様式21HF43WK(59, i))
                    io = ","
                    sql = sql & io & "H198I = " & Val(様式21HF43WK(60, i))
                    io = ","

                    sql = sql & " WHERE "
                    sql = sql & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    sql = sql & " AND 都道府県番号 = " & Val(様式21HF43WK(1, i))
                    sql = sql & " AND 保険者番号 = " & Val(様式21HF43WK(2, i))

                    buf = DBC.ExecuteSql5(sql)
                End If

            Next i

            基021F43続国入 = True

            Exit Function
        Catch ex As Exception
            Throw New Exception("基021F43続国入 " & ex.Message, ex)
        End Try

    End Function


End Class
