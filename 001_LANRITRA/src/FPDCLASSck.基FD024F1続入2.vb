Option Strict Off
Option Explicit On

Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads each row of 入力WK, whose first index picks the column and second the row, and for rows
    ''' of kind "4F5" sends up to three UPDATE statements that copy that row's figures into the
    ''' year, prefecture and insurer row of the three 様式24HF tables. The number in column 24 decides
    ''' which tables and which columns are written. It returns True after the loop and wraps any
    ''' error with its name. An UPDATE only changes rows already present for that key, so nothing is
    ''' written for a key that has no row yet.
    ''' </summary>
    Public Function 基FD024F1続入2() As Boolean

        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F1続入2 = False
        Try

            ' Nothing here means there is no input, and the function leaves with False. This is
            ' the only path that returns False without throwing.
            If 入力WK Is Nothing Then
                Exit Function
            End If

            SQLstr = ""
            ' Rows are read until the first row whose column 0 is Nothing or empty. Every row
            ' after that gap is ignored, even if it is filled.
            For RecCnt2 As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, RecCnt2) Is Nothing Then Exit For
                If 入力WK(0, RecCnt2) = "" Then Exit For

                ' Column 21 must hold at least eight characters in yyyymmdd order. A shorter value
                ' makes Substring throw, and the error comes back wrapped. The slashed form
                ' yyyy/mm/dd is what all three WHERE clauses match against 年度.
                Dim c_nengetu As String = 入力WK(21, RecCnt2)
                Dim yy As String = c_nengetu.Substring(0, 4) & "/" & c_nengetu.Substring(4, 2) & "/" & c_nengetu.Substring(6, 2)
                ' Columns 22 and 23 hold the prefecture and insurer numbers. They are used both in
                ' the CONTL lookups and in the WHERE clauses.
                Dim toc As String = 入力WK(22, RecCnt2)
                Dim hoc As String = 入力WK(23, RecCnt2)

                ' With Option Strict Off these comparisons are late-bound, so column 24 may hold
                ' text such as "25". VB's And does not short-circuit, so the ワーク参照2 lookup of SEL
                ' runs for every row, even one whose kind or number does not match. The row
                ' qualifies only when that lookup returns 1. Numbers 25 to 30 are the only kinds
                ' handled; any other number skips the row.
                If 入力WK(25, RecCnt2) = "4F5" And (入力WK(24, RecCnt2) = 25 Or _
                                                    入力WK(24, RecCnt2) = 26 Or _
                                                    入力WK(24, RecCnt2) = 27 Or _
                                                    入力WK(24, RecCnt2) = 28 Or _
                                                    入力WK(24, RecCnt2) = 29 Or _
                                                    入力WK(24, RecCnt2) = 30) _
                                                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, RecCnt2) & " AND TCD = " & toc & " AND HCD = " & hoc, 0) = 1 Then

                    ' strkanma stays empty until the first column is added, so the SET list never
                    ' starts with a comma. It is reset before each of the three statements.
                    Dim strkanma As String = ""

                    'UPDATE
                    SQLstr = ""
                    SQLstr = SQLstr & "UPDATE 様式24HF01N"
                    SQLstr = SQLstr & "   SET "

                    ' Only kind 25 fills this first statement. Columns 2 to 12 go, in order, to
                    ' H011I through H020I and then H022I; there is no H021I.
                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H011I = " & 数値リテラル_182(入力WK(2, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H012I = " & 数値リテラル_182(入力WK(3, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H013I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H014I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H015I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H016I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H017I = " & 数値リテラル_182(入力WK(8, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H018I = " & 数値リテラル_182(入力WK(9, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H019I = " & 数値リテラル_182(入力WK(10, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H020I = " & 数値リテラル_182(入力WK(11, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 25 Then
                        SQLstr = SQLstr & strkanma & "H022I = " & 数値リテラル_182(入力WK(12, RecCnt2))
                        strkanma = ","
                    End If

                    ' 省令8条 is added for every kind, set to the value ワーク参照2 returns for the
                    ' unslashed year and the same key, inside single quotes. Its lookup therefore
                    ' runs for every qualifying row, though the statement is sent only for kind
                    ' 25.
                    SQLstr = SQLstr & strkanma & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & c_nengetu & " AND TCD=" & toc & " AND HCD=" & hoc, 0) & "'"
                    strkanma = ","
                    'WHERE
                    SQLstr = SQLstr & " WHERE "
                    ' Single quotes in the date are doubled before quoting. The numbers go through
                    ' 数値リテラル_182, which throws on text that is not a number.
                    SQLstr = SQLstr & "年度 = '" & Replace(yy, "'", "''") & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(入力WK(22, RecCnt2))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(入力WK(23, RecCnt2))

                    ' Sending only for kind 25 matches the column tests above. For kinds 26 to 30
                    ' this text still carries the 省令8条 assignment but is never sent.
                    If 入力WK(24, RecCnt2) = 25 Then
                        intRet = DBC.ExecuteSql5(SQLstr)
                    End If

                    strkanma = ""

                    'UPDATE
                    SQLstr = ""
                    SQLstr = SQLstr & "UPDATE 様式24HF012N"
                    SQLstr = SQLstr & "   SET "

                    ' The second statement targets 様式24HF012N. Kind 26 writes H023I to H026I, kind
                    ' 28 writes H053I to H060I, and kind 29 writes H063I to H066I, all taken from
                    ' column 4 onward. For example, kind 28 maps columns 4 to 11 onto H053I to
                    ' H060I.
                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H023I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H024I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H025I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H026I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H053I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H054I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H055I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H056I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H057I = " & 数値リテラル_182(入力WK(8, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H058I = " & 数値リテラル_182(入力WK(9, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H059I = " & 数値リテラル_182(入力WK(10, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 28 Then
                        SQLstr = SQLstr & strkanma & "H060I = " & 数値リテラル_182(入力WK(11, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H063I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H064I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H065I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H066I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    'WHERE
                    SQLstr = SQLstr & " WHERE "
                    SQLstr = SQLstr & "年度 = '" & Replace(yy, "'", "''") & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(入力WK(22, RecCnt2))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(入力WK(23, RecCnt2))

                    ' For kinds 25, 27 and 30 no column was added, so the text would read "SET
                    ' WHERE". This guard must list the same kinds as the tests above so that such
                    ' a statement is never sent.
                    If 入力WK(24, RecCnt2) = 26 Or 入力WK(24, RecCnt2) = 28 Or 入力WK(24, RecCnt2) = 29 Then
                        intRet = DBC.ExecuteSql5(SQLstr)
                    End If

                    strkanma = ""

                    'UPDATE
                    SQLstr = ""
                    SQLstr = SQLstr & "UPDATE 様式24HF013N"
                    SQLstr = SQLstr & "   SET "

                    ' The third statement targets 様式24HF013N. A kind 26 row is split over two
                    ' tables: columns 4 to 7 went to 様式24HF012N above, and columns 8 to 11 go here
                    ' to H037I to H040I. Kind 29 is split the same way, with H077I to H080I here.
                    ' Kinds 27 and 30 put columns 4 to 7 into H093I to H096I and H113I to H116I.
                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H037I = " & 数値リテラル_182(入力WK(8, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H038I = " & 数値リテラル_182(入力WK(9, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H039I = " & 数値リテラル_182(入力WK(10, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 26 Then
                        SQLstr = SQLstr & strkanma & "H040I = " & 数値リテラル_182(入力WK(11, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 27 Then
                        SQLstr = SQLstr & strkanma & "H093I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 27 Then
                        SQLstr = SQLstr & strkanma & "H094I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 27 Then
                        SQLstr = SQLstr & strkanma & "H095I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 27 Then
                        SQLstr = SQLstr & strkanma & "H096I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H077I = " & 数値リテラル_182(入力WK(8, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H078I = " & 数値リテラル_182(入力WK(9, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H079I = " & 数値リテラル_182(入力WK(10, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 29 Then
                        SQLstr = SQLstr & strkanma & "H080I = " & 数値リテラル_182(入力WK(11, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 30 Then
                        SQLstr = SQLstr & strkanma & "H113I = " & 数値リテラル_182(入力WK(4, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 30 Then
                        SQLstr = SQLstr & strkanma & "H114I = " & 数値リテラル_182(入力WK(5, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 30 Then
                        SQLstr = SQLstr & strkanma & "H115I = " & 数値リテラル_182(入力WK(6, RecCnt2))
                        strkanma = ","
                    End If

                    If 入力WK(24, RecCnt2) = 30 Then
                        SQLstr = SQLstr & strkanma & "H116I = " & 数値リテラル_182(入力WK(7, RecCnt2))
                        strkanma = ","
                    End If

                    'WHERE
                    SQLstr = SQLstr & " WHERE "
                    SQLstr = SQLstr & "年度 = '" & Replace(yy, "'", "''") & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(入力WK(22, RecCnt2))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(入力WK(23, RecCnt2))

                    ' Kinds 25 and 28 added nothing to this statement, so they are left out here.
                    ' Adding a column test for another kind means adding that kind to this guard
                    ' too.
                    If 入力WK(24, RecCnt2) = 26 Or 入力WK(24, RecCnt2) = 27 Or 入力WK(24, RecCnt2) = 29 Or 入力WK(24, RecCnt2) = 30 Then
                        intRet = DBC.ExecuteSql5(SQLstr)
                    End If

                End If

            Next RecCnt2

        Catch ex As Exception
            ' Statements are sent one by one as the loop runs. When a later row throws, statements
            ' for earlier rows have already been executed before the wrapped error reaches the
            ' caller.
            Throw New Exception("基FD024F1続入2 " & ex.Message, ex)
        End Try

        基FD024F1続入2 = True

    End Function

    ''' <summary>
    ''' Walks the CONTL array (first index column, second index row) up to the first row whose
    ''' column 0 is empty. For each row with column 106 equal to 1 and column 44 equal to 0, it
    ''' deletes that year's 様式24HF01N row for the prefecture in column 2 and the insurer in column
    ''' 3. It returns True after the loop or throws a wrapped error.
    ''' </summary>
    Public Function 基FD024F1続削() As Boolean
        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F1続削 = False

        Try

            Dim RecCnt As Integer

            SQLstr = ""
            ' There is no year or prefecture argument. Each row's own column 1 supplies the year,
            ' so every qualifying row in CONTL is deleted whatever prefecture it belongs to.
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RecCnt) = "" Then Exit For

                ' Rows with column 44 equal to 1 are the ones 基FD024F1続前 inserts for. Because of
                ' this split, the delete and insert methods never both act on one CONTL row.
                If CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 0 Then

                    Dim c_nengetu As String = CONTL(1, RecCnt)
                    ' Column 1 must be at least eight characters in yyyymmdd order. Date.Parse
                    ' reads the slashed text using the current culture.
                    Dim dy As Date = Date.Parse(c_nengetu.Substring(0, 4) & "/" & c_nengetu.Substring(4, 2) & "/" & c_nengetu.Substring(6, 2))
                    ' Assigning a Date to a String uses VB's conversion, which follows the current
                    ' culture's short date format and drops the time when it is midnight. The 年度
                    ' text placed in the WHERE below is therefore in that format.
                    Dim strdy As String = dy


                    '様式24HF01N
                    SQLstr = ""
                    SQLstr = SQLstr & "DELETE FROM 様式24HF01N"
                    SQLstr = SQLstr & " WHERE "
                    SQLstr = SQLstr & "年度 = '" & strdy & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(CONTL(3, RecCnt))

                    intRet = DBC.ExecuteSql5(SQLstr)

                End If
            Next RecCnt

            基FD024F1続削 = True

        Catch ex As Exception
            Throw New Exception("基FD024F1続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Handles CONTL rows whose prefecture in column 2 equals gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and whose columns 106
    ''' and 44 are both 1. For each, it inserts a 様式24HF01N row keyed by the year gﾈﾝﾄﾞ and that
    ''' row's prefecture and insurer, with H01001 to H01004 and 省令8条 set to empty text. The insert
    ''' runs only when the Exist call for that insurer, table, year and prefecture returns true.
    ''' </summary>
    Public Function 基FD024F1続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F1続前 = False
        Try

            Dim RecCnt As Integer
            SQLstr = ""
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                ' The prefecture test pads the argument to two digits, so "3" becomes "03" and
                ' non-numeric text becomes "00"; CONTL column 2 must be stored in the same
                ' two-digit form to match. Only this first test short-circuits. When it matches,
                ' Exist runs and Decimal.Parse of column 3 (current culture) throws on non-numeric
                ' text, before the column 106 and 44 tests, which use plain And.
                If CONTL(0, RecCnt) = "" Then Exit For

                '編集した都道府県登録されている場合
                'CSVで取込んだ以外は対象外
                If CONTL(2, RecCnt) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") AndAlso Exist(2, Decimal.Parse(CONTL(3, RecCnt)), "様式24HF01N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))) And CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 1 Then

                    'INSERT
                    SQLstr = ""
                    SQLstr = SQLstr & "Insert Into 様式24HF01N"
                    SQLstr = SQLstr & "  ("
                    SQLstr = SQLstr & "年度"
                    SQLstr = SQLstr & ",都道府県番号"
                    SQLstr = SQLstr & ",保険者番号"
                    SQLstr = SQLstr & ",H01001"
                    SQLstr = SQLstr & ",H01002"
                    SQLstr = SQLstr & ",H01003"
                    SQLstr = SQLstr & ",H01004"
                    SQLstr = SQLstr & ",省令8条"
                    SQLstr = SQLstr & ") Values  ("
                    ' A year that is blank or only spaces is written as SQL null; otherwise it is
                    ' quoted with single quotes doubled. Unlike the delete methods, the year comes
                    ' from the argument, not from CONTL column 1.
                    SQLstr = SQLstr & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(3, RecCnt))
                    ' The four H0100x columns and 省令8条 start as empty text. 基FD024F1続入2 later
                    ' overwrites 省令8条 for kind 25 rows.
                    SQLstr = SQLstr & ",''"
                    SQLstr = SQLstr & ",''"
                    SQLstr = SQLstr & ",''"
                    SQLstr = SQLstr & ",''"
                    SQLstr = SQLstr & ",''"
                    SQLstr = SQLstr & ")"

                    ' One insert is sent per qualifying CONTL row. If two CONTL rows carry the
                    ' same prefecture and insurer, two inserts for the same key are sent.
                    intRet = DBC.ExecuteSql5(SQLstr)

                End If
            Next RecCnt

            基FD024F1続前 = True

        Catch ex As Exception
            Throw New Exception("基FD024F1続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Makes the same pass over CONTL as 基FD024F1続削, with the same row tests and date handling, but
    ''' deletes from 様式24HF012N.
    ''' </summary>
    Public Function 基FD024F12続削() As Boolean
        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F12続削 = False

        Try

            Dim RecCnt As Integer

            SQLstr = ""
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RecCnt) = "" Then Exit For

                If CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 0 Then

                    Dim c_nengetu As String = CONTL(1, RecCnt)
                    Dim dy As Date = Date.Parse(c_nengetu.Substring(0, 4) & "/" & c_nengetu.Substring(4, 2) & "/" & c_nengetu.Substring(6, 2))
                    Dim strdy As String = dy

                    '様式24HF012N
                    SQLstr = ""
                    SQLstr = SQLstr & "DELETE FROM 様式24HF012N"
                    SQLstr = SQLstr & " WHERE "
                    SQLstr = SQLstr & "年度 = '" & strdy & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(CONTL(3, RecCnt))

                    intRet = DBC.ExecuteSql5(SQLstr)

                End If
            Next RecCnt

            基FD024F12続削 = True

        Catch ex As Exception
            Throw New Exception("基FD024F12続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows the same way as 基FD024F1続前, including the Exist call, but for 様式24HF012N. The
    ''' insert sets only the year, prefecture and insurer columns, leaving the others to
    ''' 基FD024F1続入2.
    ''' </summary>
    Public Function 基FD024F12続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F12続前 = False
        Try

            Dim RecCnt As Integer
            SQLstr = ""
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                ' The row tests are those of 基FD024F1続前: the two-digit prefecture match first,
                ' then Exist, then columns 106 and 44 both equal to 1.
                If CONTL(0, RecCnt) = "" Then Exit For

                '編集した都道府県登録されている場合
                'CSVで取込んだ以外は対象外
                If CONTL(2, RecCnt) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") AndAlso Exist(2, Decimal.Parse(CONTL(3, RecCnt)), "様式24HF012N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))) And CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 1 Then

                    'INSERT
                    SQLstr = ""
                    SQLstr = SQLstr & "Insert Into 様式24HF012N"
                    SQLstr = SQLstr & "  ("
                    SQLstr = SQLstr & "年度"
                    SQLstr = SQLstr & ",都道府県番号"
                    SQLstr = SQLstr & ",保険者番号"
                    SQLstr = SQLstr & ") Values  ("
                    SQLstr = SQLstr & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(3, RecCnt))
                    SQLstr = SQLstr & ")"

                    intRet = DBC.ExecuteSql5(SQLstr)

                End If
            Next RecCnt

            基FD024F12続前 = True

        Catch ex As Exception
            Throw New Exception("基FD024F12続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Makes the same pass and uses the same row tests as 基FD024F1続削, deleting from 様式24HF013N.
    ''' </summary>
    Public Function 基FD024F13続削() As Boolean
        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F13続削 = False

        Try

            Dim RecCnt As Integer

            SQLstr = ""
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, RecCnt) = "" Then Exit For

                If CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 0 Then

                    Dim c_nengetu As String = CONTL(1, RecCnt)
                    Dim dy As Date = Date.Parse(c_nengetu.Substring(0, 4) & "/" & c_nengetu.Substring(4, 2) & "/" & c_nengetu.Substring(6, 2))
                    Dim strdy As String = dy

                    '様式24HF013N
                    SQLstr = ""
                    SQLstr = SQLstr & "DELETE FROM 様式24HF013N"
                    SQLstr = SQLstr & " WHERE "
                    SQLstr = SQLstr & "年度 = '" & strdy & "'"
                    SQLstr = SQLstr & " AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & " AND 保険者番号 = " & 数値リテラル_182(CONTL(3, RecCnt))

                    intRet = DBC.ExecuteSql5(SQLstr)
                End If

            Next RecCnt

            基FD024F13続削 = True

        Catch ex As Exception
            Throw New Exception("基FD024F13続削 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows the same way as 基FD024F1続前 but for 様式24HF013N. Only the three key columns are
    ''' inserted.
    ''' </summary>
    Public Function 基FD024F13続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SQLstr As String
        Dim intRet As Integer
        SQLstr = ""

        基FD024F13続前 = False
        Try

            Dim RecCnt As Integer
            SQLstr = ""
            For RecCnt = 0 To CONTL.GetLength(1) - 1
                ' As in the other insert methods, Exist is checked against 様式24HF013N here, so
                ' each table's inserts depend on that table's own Exist result.
                If CONTL(0, RecCnt) = "" Then Exit For

                '編集した都道府県登録されている場合
                'CSVで取込んだ以外は対象外
                If CONTL(2, RecCnt) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") AndAlso Exist(2, Decimal.Parse(CONTL(3, RecCnt)), "様式24HF013N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & 数値リテラル_182(CONTL(2, RecCnt))) And CONTL(106, RecCnt) = 1 And CONTL(44, RecCnt) = 1 Then

                    'INSERT
                    SQLstr = ""
                    SQLstr = SQLstr & "Insert Into 様式24HF013N"
                    SQLstr = SQLstr & "  ("
                    SQLstr = SQLstr & "年度"
                    SQLstr = SQLstr & ",都道府県番号"
                    SQLstr = SQLstr & ",保険者番号"
                    SQLstr = SQLstr & ") Values  ("
                    SQLstr = SQLstr & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(2, RecCnt))
                    SQLstr = SQLstr & "," & 数値リテラル_182(CONTL(3, RecCnt))
                    SQLstr = SQLstr & ")"

                    intRet = DBC.ExecuteSql5(SQLstr)
                End If
            Next RecCnt

            基FD024F13続前 = True

        Catch ex As Exception
            Throw New Exception("基FD024F13続前 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks that text is a number before it is pasted into SQL. A trimmed "null" in any case
    ''' returns "NULL". Text that Decimal.TryParse accepts with NumberStyles.Float and the invariant
    ''' culture is returned unchanged, neither trimmed nor reformatted: " 12 " keeps its spaces and
    ''' "1.5e3" stays "1.5e3". Anything else throws FormatException, including Nothing, empty text
    ''' and "1,000", since Float allows no thousands separator.
    ''' </summary>
    Private Shared Function 数値リテラル_182(ByVal value As String) As String
        Dim d As Decimal
        If value IsNot Nothing Then
            If String.Equals(value.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then Return "NULL"
            If Decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return value
        End If
        Throw New FormatException("数値ではありません: " & value)
    End Function

End Class
