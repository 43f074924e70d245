' Keeps the 様式21HF1, 様式21HF12 and 様式21HF13 tables in step with two shared in-memory grids, 入力WK
' and CONTL. It builds SQL text and runs each statement through DBC.ExecuteSql5. Each grid is read
' column by column, one record per second-dimension index, and a loop stops at the first record
' whose row 0 is empty. 基FD021F1入2 turns matching 入力WK records into one UPDATE each, chosen by the
' kind code in row 24. 基FD021F1削 deletes 様式21HF1 rows for CONTL records flagged 106 = 1 and 12 =
' 0, and 基FD021F1前 inserts blank 様式21HF1 rows for records flagged 106 = 1 and 12 = 1 in one
' prefecture. Every numeric value put into SQL goes through 数値SQL_72, so a blank or non-numeric
' cell aborts the pass with an exception.
Imports System
Imports System.Data.OleDb
Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when 入力WK is Nothing; otherwise it returns True after the loop or throws,
    ''' because every failure is rethrown from the Catch.
    ''' </summary>
    Public Function 基FD021F1入2() As Boolean
        Dim II As Integer
        Dim cmb入力ADO As Object
        Dim rs入力ADO As Object
        Dim i As Integer
        Dim s As String

        基FD021F1入2 = False
        Try

            ' An allocated but empty grid is not caught here: the loop runs zero times and the
            ' method returns True.
            If 入力WK Is Nothing Then
                Exit Function

            Else

            End If

            s = ""

            ' Each record is a column of 入力WK: row 21 holds the yyyymmdd year key, 22 the
            ' prefecture number, 23 the insurer number, 24 the kind code, 25 the form code, and
            ' rows 2 to 12 the values.
            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then Exit For
                ' The raw key goes unquoted into both ワーク参照2 conditions, while the UPDATE WHERE
                ' clauses use the slash form built next.
                Dim nendo As String = 入力WK(21, i)

                ' Rebuilds the eight-character key by position, e.g. "12345678" gives
                ' "1234/56/78"; a shorter key makes Substring throw, and the Catch wraps that.
                Dim NEND As String = Replace(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2), "'", "''")

                Dim TCD As String = 入力WK(22, i)
                Dim HCD As String = 入力WK(23, i)

                ' AndAlso short-circuits: column 24 is converted to a number only when column 25 is
                ' "1F1", and the ワーク参照2 lookup runs only when the kind is 25 to 30. The row is
                ' used only when that lookup returns 1.
                If 入力WK(25, i) = "1F1" AndAlso (入力WK(24, i) = 25 Or 入力WK(24, i) = 26 Or 入力WK(24, i) = 27 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Or 入力WK(24, i) = 30) AndAlso ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                    ' kanma is the separator placed before the next SET item: empty before the
                    ' first and a comma after it, so no statement starts its SET list with a
                    ' comma.
                    Dim kanma As String = ""
                    kanma = ""
                    s = ""
                    s &= "UPDATE 様式21HF1"
                    s &= "   SET "

                    ' Kind 25 is the only kind for this table and copies rows 2 to 12 into H011I
                    ' to H020I and then H022I; H021I is not set.
                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H011I = " & 数値SQL_72(入力WK(2, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H012I = " & 数値SQL_72(入力WK(3, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H013I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H014I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H015I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H016I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H017I = " & 数値SQL_72(入力WK(8, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H018I = " & 数値SQL_72(入力WK(9, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H019I = " & 数値SQL_72(入力WK(10, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H020I = " & 数値SQL_72(入力WK(11, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 25 Then
                        s = s & kanma & "H022I = " & 数値SQL_72(入力WK(12, i))
                        kanma = ","
                    End If
                    ' 省令8条 is appended for every matched row, so this second ワーク参照2 lookup runs
                    ' even for kinds 26 to 30, whose 様式21HF1 statement is built but not run. The
                    ' result is quote-doubled and quoted as text.
                    s = s & kanma & "省令8条 = '" & Replace(ワーク参照2("CONTL", "算定省令", "NENDO=" & nendo & " AND TCD=" & TCD & " AND HCD=" & HCD, 0), "'", "''") & "'"
                    kanma = ","

                    s &= " WHERE "
                    ' All three UPDATEs use the same three key columns, and a non-numeric row 22
                    ' or 23 makes 数値SQL_72 throw.
                    s = s & "年度 = '" & NEND & "'"
                    s = s & " AND 都道府県番号 = " & 数値SQL_72(入力WK(22, i))
                    s = s & " AND 保険者番号 = " & 数値SQL_72(入力WK(23, i))


                    ' Only kind 25 runs this statement. The ExecuteSql5 result is passed through
                    ' CInt, so a non-numeric return would throw.
                    If 入力WK(24, i) = 25 Then

                        If CInt(DBC.ExecuteSql5(s)) = 0 Then
                        End If

                    End If

                    ' Reset before the next table so that its first SET item gets no leading
                    ' comma.
                    kanma = ""

                    s = ""

                    s &= "UPDATE 様式21HF12"

                    s &= "   SET "

                    ' Kinds 26, 28 and 29 target 様式21HF12, all reading from row 4 on: 26 fills
                    ' H023I to H026I from rows 4 to 7, 28 fills H053I to H060I from rows 4 to 11,
                    ' and 29 fills H063I to H066I from rows 4 to 7.
                    If 入力WK(24, i) = 26 Then
                        s = s & kanma & "H023I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 26 Then
                        s = s & kanma & "H024I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 26 Then
                        s = s & kanma & "H025I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 26 Then
                        s = s & kanma & "H026I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H053I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H054I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H055I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H056I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H057I = " & 数値SQL_72(入力WK(8, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H058I = " & 数値SQL_72(入力WK(9, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H059I = " & 数値SQL_72(入力WK(10, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 28 Then
                        s = s & kanma & "H060I = " & 数値SQL_72(入力WK(11, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 29 Then
                        s = s & kanma & "H063I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 29 Then
                        s = s & kanma & "H064I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 29 Then
                        s = s & kanma & "H065I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 29 Then
                        s = s & kanma & "H066I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    s &= " WHERE "
                    s = s & "年度 = '" & NEND & "'"
                    s = s & " AND 都道府県番号 = " & 数値SQL_72(入力WK(22, i))
                    s = s & " AND 保険者番号 = " & 数値SQL_72(入力WK(23, i))
                    ' For kinds 25, 27 and 30 no SET item was added above, so the statement runs
                    ' only for the three kinds that fill it.
                    If 入力WK(24, i) = 26 Or 入力WK(24, i) = 28 Or 入力WK(24, i) = 29 Then

                        If CInt(DBC.ExecuteSql5(s)) = 0 Then
                        End If

                    End If

                    kanma = ""

                    s = ""

                    s &= "UPDATE 様式21HF13"

                    s &= "   SET "

                    ' Kinds 27 and 30 target 様式21HF13: 27 fills H093I to H096I and 30 fills H113I
                    ' to H116I, both from rows 4 to 7.
                    If 入力WK(24, i) = 27 Then
                        s = s & kanma & "H093I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 27 Then
                        s = s & kanma & "H094I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 27 Then
                        s = s & kanma & "H095I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 27 Then
                        s = s & kanma & "H096I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 30 Then
                        s = s & kanma & "H113I = " & 数値SQL_72(入力WK(4, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 30 Then
                        s = s & kanma & "H114I = " & 数値SQL_72(入力WK(5, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 30 Then
                        s = s & kanma & "H115I = " & 数値SQL_72(入力WK(6, i))
                        kanma = ","
                    End If

                    If 入力WK(24, i) = 30 Then
                        s = s & kanma & "H116I = " & 数値SQL_72(入力WK(7, i))
                        kanma = ","
                    End If

                    s &= " WHERE "
                    s = s & "年度 = '" & NEND & "'"
                    s = s & " AND 都道府県番号 = " & 数値SQL_72(入力WK(22, i))
                    s = s & " AND 保険者番号 = " & 数値SQL_72(入力WK(23, i))
                    ' Each matched record thus runs exactly one UPDATE: kind 25 on 様式21HF1, kinds
                    ' 26, 28 and 29 on 様式21HF12, and kinds 27 and 30 on 様式21HF13.
                    If 入力WK(24, i) = 27 Or 入力WK(24, i) = 30 Then

                        If CInt(DBC.ExecuteSql5(s)) = 0 Then
                        End If

                    End If
                Else
                End If
            Next


        Catch ex As Exception
            ' The method name is prefixed and the original exception is kept as InnerException, so
            ' the caller can tell which routine failed.
            Throw New Exception("基FD021F1入2 " & ex.Message, ex)
        End Try
        基FD021F1入2 = True
Exit_Renamed:
        Exit Function
    End Function
    ''' <summary>
    ''' Deletes the 様式21HF1 row for each CONTL record whose row 106 is 1 and row 12 is 0. Row 1
    ''' holds the yyyymmdd year, and rows 2 and 3 hold the prefecture and insurer numbers. Returns
    ''' True after the loop or throws.
    ''' </summary>
    Public Function 基FD021F1削() As Boolean
        Dim II As Integer
        Dim cmb削除ADO As Object
        Dim s As String
        Dim i As Integer

        基FD021F1削 = False
        Try
            s = ""


            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then Exit For
                If CONTL(106, i) = 1 And CONTL(12, i) = 0 Then
                    Dim nendo As String = CONTL(1, i)

                    ' Unlike 基FD021F1入2, the key is parsed to a Date under the current culture and
                    ' converted back to String by the declaration. NEND therefore takes the
                    ' current culture's short-date text, not the slash form of the digits, and
                    ' Date.Parse throws on a key that is not a valid date.
                    Dim NEND As String = Date.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2))

                    s = ""
                    s &= "DELETE FROM 様式21HF1"
                    s &= " WHERE "
                    s = s & "年度 = '" & NEND & "'"
                    s = s & " AND 都道府県番号 = " & 数値SQL_72(CONTL(2, i))
                    s = s & " AND 保険者番号 = " & 数値SQL_72(CONTL(3, i))

                    If CInt(DBC.ExecuteSql5(s)) = 0 Then
                    End If

                Else
                End If

            Next


            基FD021F1削 = True


        Catch ex As Exception
            Throw New Exception("基FD021F1削 " & ex.Message, ex)
        End Try
Exit_Renamed:
        Exit Function
    End Function
    ''' <summary>
    ''' Inserts an empty 様式21HF1 row for each CONTL record in the given prefecture whose row 106 is
    ''' 1 and row 12 is 1, when the Exist check also holds. Returns True after the loop or throws.
    ''' </summary>
    Public Function 基FD021F1前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim II As Integer
        Dim wk入力ADO As Object
        Dim cnt入力ADO As Object
        Dim rs入力ADO As Object
        Dim rs入力ADOREC As Object
        Dim s As String
        Dim i As Integer

        基FD021F1前 = False

        Try
            s = ""


            For i = 0 To CONTL.GetLength(1) - 1
                ' The test below pads the prefecture argument to two digits, e.g. "7" gives Val 7
                ' and then "07", and compares that with row 2 as text. Its parts are joined with
                ' And, not AndAlso, so Decimal.Parse of row 3 and the Exist call run for every
                ' record, even in other prefectures, and a non-numeric insurer number throws.
                If CONTL(0, i) = "" Then Exit For
                'データある場合
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF1", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値SQL_72(CONTL(2, i))) And CONTL(106, i) = 1 And CONTL(12, i) = 1 Then
                    s = ""
                    s &= "Insert Into 様式21HF1"

                    s &= "  ("

                    s &= "年度"
                    s &= ",都道府県番号"
                    s &= ",保険者番号"
                    s &= ",H01001"
                    s &= ",H01002"
                    s &= ",H01003"
                    s &= ",H01004"
                    s &= ",H01005"
                    s &= ",H01006"
                    s &= ",H01007"
                    s &= ",H01008"
                    s &= ",H01009"
                    s &= ",省令8条"
                    s &= ") Values  ("

                    ' A blank year is written as SQL null; otherwise gﾈﾝﾄﾞ is quote-doubled and
                    ' quoted exactly as passed, without reformatting.
                    s &= (If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'"))
                    s = s & "," & 数値SQL_72(CONTL(2, i))
                    s = s & "," & 数値SQL_72(CONTL(3, i))

                    ' Ten empty strings fill H01001 to H01009 and 省令8条, giving thirteen values for
                    ' the thirteen listed columns.
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"
                    s &= ",''"

                    s &= ")"

                    If CInt(DBC.ExecuteSql5(s)) = 0 Then
                    End If

                Else
                End If

            Next

            基FD021F1前 = True


        Catch ex As Exception
            Throw New Exception("基FD021F1前 " & ex.Message, ex)
        End Try
Exit_Renamed:
        Exit Function
    End Function

    ''' <summary>
    ''' Checks and normalises a value that is placed unquoted in SQL. It accepts invariant-culture
    ''' numbers with a sign, surrounding spaces, thousands commas and a decimal point, e.g. "
    ''' 1,234.50" gives "1234.50". It throws FormatException for Nothing, an empty string or other
    ''' text, and the callers' Catch blocks wrap that exception.
    ''' </summary>
    Private Function 数値SQL_72(ByVal value As String) As String
        Dim d As Decimal
        If value Is Nothing OrElse Not Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        Return d.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
