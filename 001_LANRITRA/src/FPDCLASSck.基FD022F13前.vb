' Keeps the 様式22HF13 and 様式22HF13N tables in step with the shared CONTL array. In that array, the
' first index picks a field and the second picks a record. Each public method walks the records
' until it reaches one whose field 0 is empty. It tests the flag fields 106, 20 and 24, and for
' inserts also the prefecture and the Exist check, then runs one statement per matching record
' through DBC.ExecuteSql5. Numbers go into the SQL through 数値リテラル_107, and text values have their
' single quotes doubled.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True once every record has been processed. Any failure is rethrown with the method
    ''' name prefixed, so False is never returned.
    ''' </summary>
    Public Function 基FD022F13前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F13前 = False

        Try

            Dim SQL As String = ""
            Dim idx As Integer

            For n As Integer = 0 To CONTL.GetLength(1) - 1

                ' A blank field 0 ends the list, and later records are never read.
                If CONTL(0, n) = "" Then Exit For
                '基本情報INSERT(単月)
                If CONTL(2, n) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, n)), "様式22HF13", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値リテラル_107(CONTL(2, n))) And CONTL(106, n) = 1 And CONTL(20, n) = 1 Then
                    ' The prefecture must match as a two-digit string. An argument of "7" becomes
                    ' "07" through Val and the "00" format, so field 2 must hold "07", not "7".
                    SQL = ""
                    SQL = SQL & "Insert Into 様式22HF13"
                    SQL = SQL & "  ("
                    SQL = SQL & "年度"
                    SQL = SQL & ",都道府県番号"
                    SQL = SQL & ",保険者番号"
                    SQL = SQL & ") Values  ("
                    ' A blank or space-only year is stored as null.
                    SQL = SQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQL = SQL & "," & 数値リテラル_107(CONTL(2, n))
                    SQL = SQL & "," & 数値リテラル_107(CONTL(3, n))
                    SQL = SQL & ")"

                    idx = DBC.ExecuteSql5(SQL)
                End If

            Next

            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F13前 " & ex.Message, ex)
        End Try

    End Function


    Public Function 基FD022F13続削() As Boolean
        基FD022F13続削 = False

        Try

            Dim SQL As String = ""
            Dim idx As Integer

            For n As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, n) = "" Then Exit For
                ' Unlike the two insert methods, this deletion does not filter on prefecture and
                ' runs when field 24 is 0.
                If CONTL(106, n) = 1 And CONTL(24, n) = 0 Then

                    Dim KYKNGP As String = CONTL(1, n)
                    ' Field 1 must begin with eight characters in yyyyMMdd form, so "20240401"
                    ' parses as 2024/04/01, and shorter text makes Substring throw. The date is
                    ' turned back into a string by implicit conversion, so its form follows the
                    ' current culture.
                    Dim KYKNGS As String = DateTime.Parse(KYKNGP.Substring(0, 4) & "/" & KYKNGP.Substring(4, 2) & "/" & KYKNGP.Substring(6, 2))

                    '**********************
                    'DELETE1
                    SQL = ""
                    SQL = SQL & "DELETE FROM 様式22HF13N"
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & KYKNGS & "'"
                    SQL = SQL & " AND 都道府県番号 = " & 数値リテラル_107(CONTL(2, n))
                    SQL = SQL & " AND 保険者番号 = " & 数値リテラル_107(CONTL(3, n))
                    idx = DBC.ExecuteSql5(SQL)

                End If

            Next

            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F13続削 " & ex.Message, ex)
        End Try

    End Function

    Public Function 基FD022F13続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F13続前 = False

        Try

            Dim SQL As String = ""
            Dim idx As Integer

            For n As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, n) = "" Then Exit For
                '基本情報INSERT(単月)
                If CONTL(2, n) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, n)), "様式22HF13N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値リテラル_107(CONTL(2, n))) And CONTL(106, n) = 1 And CONTL(24, n) = 1 Then
                    ' Same insert as 基FD022F13前, but into 様式22HF13N and gated on field 24 instead
                    ' of field 20.
                    SQL = ""
                    SQL = SQL & "Insert Into 様式22HF13N"
                    SQL = SQL & "  ("
                    SQL = SQL & "年度"
                    SQL = SQL & ",都道府県番号"
                    SQL = SQL & ",保険者番号"
                    SQL = SQL & ") Values  ("
                    SQL = SQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQL = SQL & "," & 数値リテラル_107(CONTL(2, n))
                    SQL = SQL & "," & 数値リテラル_107(CONTL(3, n))
                    SQL = SQL & ")"

                    idx = DBC.ExecuteSql5(SQL)
                End If

            Next

            Return True
        Catch ex As Exception
            Throw New Exception("基FD022F13続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Turns a numeric string into a SQL literal, so "0013" becomes "13". Non-numeric text throws,
    ''' and callers wrap that error. Parsing uses the current culture, while output uses the
    ''' invariant culture.
    ''' </summary>
    Private Function 数値リテラル_107(ByVal value As String) As String
        Return Decimal.Parse(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
