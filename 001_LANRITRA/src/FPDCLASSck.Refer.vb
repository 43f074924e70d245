Imports System.Runtime.InteropServices
Imports LANRITRA.modClass
Imports System.Data.Odbc
Imports System.Globalization

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Runs a SELECT of one column or expression and returns the first row's value as text. Num
    ''' decides what a missing row or a database null turns into: "0" when Num is True, "" when it
    ''' is False. Num comes from the column type in the table schema, or is forced True for an
    ''' arithmetic expression. Rows after the first are ignored. Failures are rethrown with the
    ''' message "Refer" and the original error kept as the inner exception.
    ''' </summary>
    Public Function Refer(ByVal pTable As String, ByVal pItem As String, Optional pCond As String = "") As String
        '最大1件しか返さないSELECT文。
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim iti As Integer
        '項目の属性
        Dim dr As DataTable = New DataTable

        Dim pRetv As String = ""

        '-------------------------------------------------------------------------------
        '　処理概要　：　参照実行
        '-------------------------------------------------------------------------------
        '項目の属性
        Dim ATTR_SUB As String
        ' Stays False when the schema lookup finds no matching column, so an unknown column yields
        ' "" rather than "0" when no row comes back.
        Dim Num As Boolean = False
        Dim selto As Boolean = False
        '属性取得に合計カラムがはいる可能性あれば
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            '　合計の場合は、項目名を返す
            selto = True
            Num = True
            ' An expression has no column name to look up, so it is aliased; GetValue then finds
            ' it by the name "item". For example, "A+B" becomes "SELECT A+B As item FROM T". Only
            ' "* " and "/ " with a trailing space count as operators, so "A*B" is handled as a
            ' plain column name.
            pItem = pItem & " As item"
        Else
        End If

        ' The SQL text is built by plain concatenation, e.g. Refer("T", "COL", "K=1") gives
        ' "SELECT COL FROM T Where K=1;"; with no condition the WHERE clause is left out.
        strSQL = "SELECT " & pItem & " FROM " & pTable
        If Not pCond = "" Then strSQL = strSQL & " Where " & pCond
        strSQL = strSQL & ";"
        Try

            If Not selto Then
                ' The schema is read only for a plain column. COLUMN_NAME is compared
                ' case-sensitively with the lower-cased pItem, so a column reported in upper case
                ' is not matched and Num keeps its default.
                dr = DBC.GetSchema(pTable.ToLower())

                For iti = 0 To dr.Rows.Count - 1
                    If dr.Rows(iti).Item("COLUMN_NAME").ToString() = pItem.ToLower() Then
                        ATTR_SUB = dr.Rows(iti).Item("TYPE_NAME")
                        ' Any type name that contains "char", "date" or "time" counts as text; the
                        ' "varchar" and "timestamp" tests are already covered by the "char" and
                        ' "time" substrings. Every other type, such as integer or decimal, counts
                        ' as numeric.
                        If ATTR_SUB.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                            ATTR_SUB.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                            ATTR_SUB.IndexOf("Date", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                            ATTR_SUB.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 Or
                            ATTR_SUB.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            Num = False
                        Else
                            Num = True

                        End If
                        '項目名、属性、属性項目の数がそろったと推定
                        Exit For
                    End If
                Next
            End If

            myReader = DBC.ExecuteSql2(strSQL)

            '1行のみ（0行もある!）
            If myReader.HasRows Then
                ' Only the first row is read, even when the condition matches several rows.
                myReader.Read()
                If selto Then
                    pRetv = GetValue(myReader, "item", Num)
                Else
                    pRetv = GetValue(myReader, pItem, Num)
                End If
            Else
                ' The query returned zero rows, so the type-dependent default is returned instead
                ' of a value.
                If Num Then
                    pRetv = "0"
                Else
                    pRetv = ""
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Refer", ex)
        Finally
            ' Runs on both the success path and the error path, so the reader is released either
            ' way.
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        Return pRetv
    End Function
    ''' <summary>
    ''' Builds the same SELECT as Refer but skips the schema lookup. It returns the first column of
    ''' the first row as a Decimal, and 0 when there is no row or the value is null.
    ''' </summary>
    Public Function Refer2(ByVal pTable As String, ByVal pItem As String, Optional pCond As String = "") As Decimal
        '最大1件しか返さないSELECT文。
        Refer2 = 0

        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        '項目の属性
        Dim dr As DataTable = New DataTable

        '-------------------------------------------------------------------------------
        '　処理概要　：　参照実行
        '-------------------------------------------------------------------------------

        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            '　合計の場合は、項目名を返す
            pItem = pItem & " As item"
        End If

        strSQL = "SELECT " & pItem & " FROM " & pTable
        If Not pCond = "" Then strSQL = strSQL & " Where " & pCond
        strSQL = strSQL & ";"
        Try

            myReader = DBC.ExecuteSql2(strSQL)

            '1行のみ（0行もある!）
            If myReader.HasRows Then
                myReader.Read()
                ' The value is converted implicitly to Decimal. A non-numeric value makes the
                ' conversion throw, and the Catch below rethrows it prefixed with "Refer2".
                If Not myReader.IsDBNull(0) Then Refer2 = myReader.Item(0)
            End If
            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Finds the column by name, not by position. GetOrdinal fails when no selected column has that
    ''' name, so callers must pass either the alias or the exact name that was selected. A null
    ''' becomes "0" or "" according to pNum; any other value is returned through ToString.
    ''' </summary>
    Public Function GetValue(ByVal myReader As OdbcDataReader, ByVal strName As String, pNum As Boolean) As String
        Dim retv = ""
        Dim myOD As Integer = 0

        myOD = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(myOD) Then
            If pNum Then
                retv = "0"
            Else
                retv = ""
            End If
        Else
            retv = myReader.GetValue(myOD).ToString
        End If

        Return retv
    End Function
    ''' <summary>
    ''' Walks back from the end over trailing commas and returns everything up to the last character
    ''' that is not a comma. For example, "A,B,," has commas at positions 5 and 4 and a B at
    ''' position 3, so ln=3 and the result is "A,B". An empty string skips the loop and returns "".
    ''' </summary>
    Private Function CNM_CUT(ByVal inSTR As String) As String
        '最後のカンマより前を返す

        Dim p1 As Integer = 0
        Dim ln As Integer = inSTR.Length
        Dim wrk1 As String

        p1 = inSTR.Length

        For p1 = p1 To 1 Step -1
            ln = p1

            wrk1 = Mid(inSTR, p1, 1)
            If wrk1 <> "," Then
                Exit For
            End If
        Next

        'Mid$（文字列, 開始位置[, 長さ]）
        Return Mid(inSTR, 1, ln)

    End Function
    ''' <summary>
    ''' Tests whether a row exists in pTable where pItem equals pData, with pCond joined by AND.
    ''' When pKbn is 1 the result is True if a row exists. Any other pKbn inverts the result, giving
    ''' True when no row exists; 基FD022F1前 uses that form to detect a missing row.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String, Optional pCond As String = "") As Boolean
        '主な違いは比較データがIntergerかString
        'Return True：存在有り、False：存在無し
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim retv As Boolean = False

        ' A string key is quoted and its single quotes are doubled, e.g. O'K becomes 'O''K'. A
        ' Nothing pData becomes ''.
        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & If(pData, "").Replace("'", "''") & "'"
        If Not pCond = "" Then strSQL = strSQL & " AND " & pCond
        strSQL = strSQL & ";"
        Try

            myReader = DBC.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                If pKbn = 1 Then
                    retv = True
                Else
                    retv = False
                End If
            Else
                If pKbn = 1 Then
                    retv = False
                Else
                    retv = True
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        Return retv
    End Function


    ''' <summary>
    ''' Same existence test as the String overload, but the Long key is written unquoted as a
    ''' numeric literal.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, ByVal pTable As String, ByVal pItem As String, Optional pCond As String = "") As Boolean
        '主な違いは比較データがIntergerかString
        'Return True：存在有り、False：存在無し
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim retv As Boolean = False

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If Not pCond = "" Then strSQL = strSQL & " AND " & pCond
        strSQL = strSQL & ";"
        Try

            myReader = DBC.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                If pKbn = 1 Then
                    retv = True
                Else
                    retv = False
                End If
            Else
                If pKbn = 1 Then
                    retv = False
                Else
                    retv = True
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        Return retv
    End Function

    ''' <summary>
    ''' Same existence test again, with the Decimal key written unquoted.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional pCond As String = "") As Boolean
        '主な違いは比較データがIntergerかString
        'Return True：存在有り、False：存在無し
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String
        Dim retv As Boolean = False

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If Not pCond = "" Then strSQL = strSQL & " AND " & pCond
        strSQL = strSQL & ";"
        Try

            myReader = DBC.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                If pKbn = 1 Then
                    retv = True
                Else
                    retv = False
                End If
            Else
                If pKbn = 1 Then
                    retv = False
                Else
                    retv = True
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        Return retv

    End Function

    ''' <summary>
    ''' Searches an in-memory table for a record where field 項目 equals 値 and every "name = value"
    ''' pair in 条件 also matches by exact string equality. The field names are resolved to positions
    ''' through the layout row in FDWFLD. The record data comes from OBJ_SET as a two-dimensional
    ''' array indexed as (field, record).
    ''' </summary>
    Public Function ワーク有(ByVal 値 As String, ByVal テーブル As String, ByVal 項目 As String, Optional ByVal 条件 As String = "") As Boolean
        Dim RETV As Boolean = False
        Dim WIX As Integer = 0
        Dim PX As Integer = 0
        Dim WK() As String = Nothing
        Dim WK2() As String = Nothing
        Dim WKN As Integer = 0
        Dim WKM As Integer = 0
        ' Each row of this array holds a field name in column 0, the wanted value in column 1 and
        ' the field position in column 2. Row 0 is the main key, and rows 1 to 10 hold the
        ' conditions, so at most ten conditions fit.
        Dim WKKAKU(10, 3) As String
        Dim RCDTBL As Object = Nothing
        Dim wkcHCD() As String = Nothing
        Dim PX2 As Integer = 0
        Dim wk条件1 As String = 条件

        ' Split below is case-sensitive, so any "and" is first upper-cased. The \b word boundaries
        ' leave words such as "band" untouched; for example, "a=1 and b=2" becomes "a=1 AND b=2".
        wk条件1 = Regex.Replace(wk条件1, "\band\b", "AND", RegexOptions.IgnoreCase)

        Try
            WKKAKU(0, 0) = 項目 : WKKAKU(0, 1) = 値 : WKN = 1
            If 条件 <> "" Then
                WK = Split(wk条件1, "AND")
                For WIX = 0 To WK.Length - 1
                    WK2 = Split(WK(WIX), "=")
                    ' Quotes and spaces are stripped from both sides, so "TCD = '01'" is stored as
                    ' the name TCD and the value 01.
                    WKKAKU(WIX + 1, 0) = WK2(0).Replace("""", "").Replace("'", "").Trim()
                    WKKAKU(WIX + 1, 1) = WK2(1).Replace("""", "").Replace("'", "").Trim()

                    WKN += 1
                Next
            End If
            ' If no layout row has this table name, WKM stays 0 and the first layout row is used.
            For WIX = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(WIX, 0) = テーブル Then
                    WKM = WIX
                    Exit For
                End If
            Next
            wkcHCD = Split(FDWFLD(WKM, 1), ",")

            ' The scan stops at the first empty name. Each name found in the layout gets its field
            ' position stored in column 2.
            For PX = 0 To WKKAKU.GetLength(0) - 1
                If WKKAKU(PX, 0) = "" Then
                    Exit For
                End If
                For WIX = 0 To wkcHCD.Length - 1
                    wkcHCD(WIX) = wkcHCD(WIX).Replace("""", "")
                    If WKKAKU(PX, 0) = wkcHCD(WIX) Then
                        WKKAKU(PX, 2) = WIX
                        Exit For
                    End If
                Next
            Next
            ' A Nothing result means the table has no data, and the method returns False without
            ' scanning.
            RCDTBL = OBJ_SET(テーブル)
            If RCDTBL Is Nothing Then
                Return False
            End If
            For WIX = 0 To RCDTBL.GetLength(1) - 1
                ' The main key is compared first. PX2 starts at 1 to count that key, and the
                ' record matches only when PX2 reaches WKN. For example, a key plus two conditions
                ' gives WKN=3, so both conditions must match.
                If RCDTBL(WKKAKU(0, 2), WIX) = WKKAKU(0, 1) Then
                    PX2 = 1
                    For PX = 1 To WKN - 1
                        '文字列一致の場合
                        If RCDTBL(WKKAKU(PX, 2), WIX) = WKKAKU(PX, 1) Then
                            PX2 += 1
                        End If
                    Next
                    If PX2 = WKN Then
                        RETV = True
                        Exit For
                    End If
                End If
            Next

            Return RETV
        Catch ex As Exception
            Throw New Exception("ワーク有 " & ex.Message, ex)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Finds the first record, from position ST_POS onward, that matches every condition, and
    ''' returns CNT consecutive field values starting at 項目. Unlike ワーク有, the conditions are split
    ''' on an upper-case "AND" only, and their pairs fill WKKAKU from row 0.
    ''' </summary>
    Private Function ワーク参照1(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String()
        Dim WIX As Integer = 0
        Dim PX As Integer = 0
        Dim I As Integer = 0
        Dim WK() As String = Nothing
        Dim WK2() As String = Nothing
        Dim WKN As Integer = 0
        Dim WKM As Integer = 0
        Dim WKKAKU(10, 3) As String
        Dim RCDTBL As Object = Nothing
        Dim str1 As String = ""
        Dim STM As Integer = 0
        Dim wkcHCD() As String = Nothing
        Dim WK1 As Integer = 0
        Dim CNT As Integer = 0
        Dim PX2 As Integer = -1
        Dim wkFld(0) As String
        Try
            WK = Split(条件, "AND")
            For WIX = 0 To WK.Length - 1
                WK2 = Split(WK(WIX), "=")
                WKKAKU(WIX, 0) = WK2(0).Replace("""", "").Replace("'", "").Trim()
                WKKAKU(WIX, 1) = WK2(1).Replace("""", "").Replace("'", "").Trim()
                WKN += 1
            Next
            For WIX = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(WIX, 0) = テーブル Then
                    WKM = WIX
                    Exit For
                End If
            Next

            wkcHCD = Split(FDWFLD(WKM, 1), ",")

            For WIX = 0 To WKKAKU.GetLength(0) - 1
                If WKKAKU(WIX, 0) = "" Then
                    Exit For
                End If
                For PX = 0 To wkcHCD.Length - 1
                    wkcHCD(PX) = wkcHCD(PX).Replace("""", "")
                    If WKKAKU(WIX, 0) = wkcHCD(PX) Then
                        WKKAKU(WIX, 2) = PX
                        Exit For
                    End If
                Next
            Next
            ' "[]" stands for the first element of a repeated field group, so "AMT[]" is looked up
            ' as AMT01.
            str1 = 項目.Replace("[]", "01")
            For WIX = 0 To wkcHCD.Length - 1
                If str1 = wkcHCD(WIX) Then
                    WK1 = WIX
                    WK = Nothing
                    ' Column 3 of the layout row holds a per-field count. For example, if AMT01 is
                    ' at position 5 with a count of 3, fields 5, 6 and 7 are returned.
                    WK = Split(FDWFLD(WKM, 3), ",")
                    WK(WIX) = WK(WIX).Replace("""", "")
                    'Refer項目数,3カラム,
                    CNT = Integer.Parse(WK(WIX))
                    Exit For
                End If
            Next
            '戻り値の宣言
            ReDim wkFld(CNT - 1)
            RCDTBL = OBJ_SET(テーブル)

            For STM = ST_POS To RCDTBL.GetLength(1) - 1
                PX = 0
                For WIX = 0 To WKN - 1
                    If RCDTBL(WKKAKU(WIX, 2), STM) = WKKAKU(WIX, 1) Then
                        PX += 1
                    End If
                Next
                If PX = WKN Then
                    PX2 = -1
                    For I = WK1 To WK1 + CNT - 1
                        PX2 += 1
                        wkFld(PX2) = RCDTBL(I, STM)
                    Next
                    Return wkFld
                End If
            Next

            Return wkFld

        Catch ex As Exception
            Throw New Exception("ワーク参照1 " & ex.Message, ex)
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Finds the first record, from position ST_POS onward, that matches every condition, and
    ''' returns the single field 項目 from it. It returns "" when no record matches.
    ''' </summary>
    Private Function ワーク参照2(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String
        Dim WIX As Integer = 0
        Dim PX As Integer = 0
        Dim WK() As String = Nothing
        Dim WK2() As String = Nothing
        Dim WKN As Integer = 0
        Dim WKM As Integer = 0
        Dim WKKAKU(10, 3) As String
        Dim RCDTBL As Object = Nothing
        Dim STR1 As String = ""
        Dim WK1 As Integer = 0
        Dim STM As Integer = 0

        Dim wkcHCD() As String = Nothing
        Dim RET As String = ""
        Try
            WK = Split(条件, "AND")
            For WIX = 0 To WK.Length - 1
                WK2 = Split(WK(WIX), "=")
                WKKAKU(WIX, 0) = WK2(0).Replace("""", "").Replace("'", "").Trim()
                WKKAKU(WIX, 1) = WK2(1).Replace("""", "").Replace("'", "").Trim()
                WKN += 1
            Next
            For WIX = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(WIX, 0) = テーブル Then
                    WKM = WIX
                    Exit For
                End If
            Next

            wkcHCD = Split(FDWFLD(WKM, 1), ",")

            For WIX = 0 To WKKAKU.GetLength(0) - 1
                If WKKAKU(WIX, 0) = "" Then
                    Exit For
                End If
                For PX = 0 To wkcHCD.Length - 1
                    wkcHCD(PX) = wkcHCD(PX).Replace("""", "")
                    If WKKAKU(WIX, 0) = wkcHCD(PX) Then
                        WKKAKU(WIX, 2) = PX
                        Exit For
                    End If
                Next
            Next
            ' If 項目 is not in the layout, WK1 stays 0 and the first field is returned.
            STR1 = 項目
            For PX = 0 To wkcHCD.Length - 1
                If STR1 = wkcHCD(PX) Then
                    WK1 = PX
                    Exit For
                End If
            Next
            RCDTBL = OBJ_SET(テーブル)
            ' Numeric (N) columns of the layout match by value: the national import asks for HCD=1
            ' where CONTL holds 001.
            Dim wkTYP() As String = Split(FDWFLD(WKM, 2), ",")
            For STM = ST_POS To RCDTBL.GetLength(1) - 1
                PX = 0
                For WIX = 0 To WKN - 1
                    Dim 値 As String = RCDTBL(WKKAKU(WIX, 2), STM)
                    ' With a layout type of N, "001" and "1" both give Val 1 and so match. With
                    ' any other type, only identical strings match.
                    If 値 = WKKAKU(WIX, 1) OrElse (wkTYP(WKKAKU(WIX, 2)) = "N" AndAlso IsNumeric(値) AndAlso IsNumeric(WKKAKU(WIX, 1)) AndAlso Val(値) = Val(WKKAKU(WIX, 1))) Then
                        PX += 1
                    End If
                Next
                If PX = WKN Then
                    RET = RCDTBL(WK1, STM)
                    Return RET
                End If
            Next

            Return RET

        Catch ex As Exception
            Throw New Exception("ワーク参照2 " & ex.Message, ex)
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Copies the in-memory table into a DataTable whose columns are named from the layout and
    ''' sorts it with a DataView on up to six ascending keys. The rows are then written back into
    ''' the array in sorted order, and True is returned. Each key must be one of the layout field
    ''' names.
    ''' </summary>
    Public Function SORT_TBL(ByVal テーブル As String, ByVal KEY1 As String, ByVal KEY2 As String, ByVal KEY3 As String, ByVal KEY4 As String, ByVal KEY5 As String, ByVal KEY6 As String) As Boolean
        Dim PX As Integer = 0
        Dim WIX As Integer = 0
        Dim wk1() As String = Nothing
        Dim RCDTBL As Object
        Dim wTable As New DataTable("wTable")
        Dim wRow As DataRow
        Dim dv As DataView
        Dim SortKey As String
        Dim wCNT As Integer
        SORT_TBL = False
        Try
            RCDTBL = OBJ_SET(テーブル)

            For PX = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(PX, 0) = テーブル Then
                    WIX = PX
                    Exit For
                End If
            Next

            wk1 = Split(FDWFLD(WIX, 1), ",")
            For PX = 0 To wk1.GetLength(0) - 1
                wk1(PX) = wk1(PX).Replace("""", "")
                ' Columns added by name alone are String columns, so sorting is by text; "10"
                ' sorts before "9".
                wTable.Columns.Add(wk1(PX))
            Next

            For PX = 0 To RCDTBL.getlength(1) - 1
                wRow = wTable.NewRow

                For WIX = 0 To wk1.Length - 1
                    wRow(wk1(WIX)) = RCDTBL(WIX, PX)
                Next
                wTable.Rows.Add(wRow)
            Next
            wTable.AcceptChanges()
            ''''''''''''''''''''''''''''''''''
            dv = New DataView(wTable)
            SortKey = ""
            If KEY1 <> "" Then SortKey = SortKey & KEY1 & " ASC "
            If KEY2 <> "" Then SortKey = SortKey & "," & KEY2 & " ASC "
            If KEY3 <> "" Then SortKey = SortKey & "," & KEY3 & " ASC "
            If KEY4 <> "" Then SortKey = SortKey & "," & KEY4 & " ASC "
            If KEY5 <> "" Then SortKey = SortKey & "," & KEY5 & " ASC "
            If KEY6 <> "" Then SortKey = SortKey & "," & KEY6 & " ASC "

            dv.Sort = SortKey
            wCNT = 0
            ' Rows are written back by position in view order, and a null is stored as "".
            For Each drv As DataRowView In dv
                For WIX = 0 To wk1.Length - 1
                    If Not IsDBNull(drv(wk1(WIX))) Then
                        RCDTBL(WIX, wCNT) = drv(wk1(WIX))
                    Else
                        RCDTBL(WIX, wCNT) = ""
                    End If
                Next
                wCNT = wCNT + 1
            Next

            dv = Nothing
            SORT_TBL = True

        Catch ex As Exception
            Throw New Exception("SORT_TBL " & ex.Message, ex)
        Finally
        End Try

    End Function

#Region "ワーク削除"
    ''' <summary>
    ''' Does no work and always returns True.
    ''' </summary>
    Public Function ワーク削除() As Boolean

        Return True
    End Function
#End Region

End Class
