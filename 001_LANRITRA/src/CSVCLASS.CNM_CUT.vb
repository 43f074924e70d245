' Checks whether values exist in database tables over ODBC, and searches, reads, updates and sorts
' in-memory work tables. Every work-table method follows the same path. OBJ_SET(テーブル) gives a
' late-bound two-dimensional array indexed as (column, row). The FDWFLD row whose column 0 equals
' the table name supplies the quoted, comma-separated column names in column 1 and, for ワーク参照1,
' per-column counts in column 3. Condition strings of the form "NAME=value AND NAME=value" are
' parsed into name/value pairs, the names are resolved to column indexes, and rows are scanned for
' pairs that all compare equal. The database methods go through DBC and keep no state of their
' own.
Imports System.Data.Odbc
Imports System.Math
Imports Microsoft.VisualBasic
Partial Public Class CSVCLASS

    ''' <summary>
    ''' Strips trailing commas by walking back from the last character. RET_LEN is set before each
    ''' test, so it ends as the position of the last non-comma.
    ''' </summary>
    Private Function CNM_CUT(ByVal inSTR As String) As String
        Dim LEN_POS As Integer = 0
        Dim RET_LEN As Integer = inSTR.Length
        Dim CHK As String

        LEN_POS = inSTR.Length
        ' Example: "A,B,," has length 5. Positions 5 and 4 are commas, position 3 is "B", so
        ' RET_LEN is 3 and "A,B" is returned.
        While LEN_POS >= 1
            RET_LEN = LEN_POS
            CHK = Mid(inSTR, LEN_POS, 1)
            If CHK <> "," Then
                Exit While
            End If
            LEN_POS = LEN_POS - 1
        End While
        ' If every character is a comma, the loop ends with RET_LEN = 1, so ",,," gives ",". An
        ' empty string gives RET_LEN = 0 and returns an empty string.
        Return Mid(inSTR, 1, RET_LEN)
    End Function
   
    ''' <summary>
    ''' テーブルの存在チェック
    ''' </summary>
    ''' <param name="pKbn"></param>
    ''' <param name="pData"></param>
    ''' <param name="pTable"></param>
    ''' <param name="pItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim RS As OdbcDataReader = Nothing
        Dim SqlTxt As String = ""

        ' Only pData has its single quotes doubled. pItem, pTable and pCond go into the SQL text
        ' as given, so callers must pass column and table names and a ready-made condition.
        SqlTxt = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & Replace(pData, "'", "''") & "'"
        If pCond <> "" Then
            SqlTxt += " AND " & pCond
        End If
        SqlTxt += ";"
        Try
            RS = DBC.ExecuteSql2(SqlTxt)
            ' pKbn = 1 returns True when at least one row matches. Any other pKbn inverts this, so
            ' True means no row matched, which suits a duplicate check before insert.
            If RS.HasRows = True Then
                RS.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
        Catch ex As Exception
            ' The Exist1/Exist2/Exist3 prefix tells which overload failed; the original exception
            ' is kept as the inner exception.
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            ' The reader is closed on both success and failure so the ODBC connection is not left
            ' with an open reader.
            If RS IsNot Nothing Then
                RS.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' テーブルの存在チェック
    ''' </summary>
    ''' <param name="pKbn"></param>
    ''' <param name="pData"></param>
    ''' <param name="pTable"></param>
    ''' <param name="pItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim RS As OdbcDataReader = Nothing
        Dim SqlTxt As String = ""

        ' The numeric value is concatenated without quotes, so the column is compared as a number.
        ' The logic is otherwise the same as the String overload.
        SqlTxt = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            SqlTxt += " AND " & pCond
        End If
        SqlTxt += ";"
        Try
            RS = DBC.ExecuteSql2(SqlTxt)
            If RS.HasRows = True Then
                RS.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            If RS IsNot Nothing Then
                RS.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' テーブルの存在チェック
    ''' </summary>
    ''' <param name="pKbn"></param>
    ''' <param name="pData"></param>
    ''' <param name="pTable"></param>
    ''' <param name="pItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim RS As OdbcDataReader = Nothing
        Dim SqlTxt As String = ""

        ' The Decimal is turned into text by string concatenation, which uses the current
        ' culture's number format.
        SqlTxt = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            SqlTxt += " AND " & pCond
        End If
        SqlTxt += ";"
        Try
            RS = DBC.ExecuteSql2(SqlTxt)
            If RS.HasRows = True Then
                RS.Read()
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            If RS IsNot Nothing Then
                RS.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' ワークに値があるか調べる
    ''' </summary>
    ''' <param name="値"></param>
    ''' <param name="テーブル"></param>
    ''' <param name="項目"></param>
    ''' <param name="条件"></param>
    ''' <returns></returns>
    Public Function ワーク有(ByVal 値 As String, ByVal テーブル As String, ByVal 項目 As String, Optional ByVal 条件 As String = "") As Boolean
        ワーク有 = False

        ' Returns True when some work-table row has 値 in column 項目 and also satisfies every pair
        ' in 条件. The key pair takes ITEM row 0 and the conditions take rows 1 onward.
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim 条件配列() As String = Nothing
        Dim 項目配列() As String = Nothing

        Dim 項目数 As Integer = 0
        Dim 要素数 As Integer = 0
        ' ITEM(n,0) holds a column name, ITEM(n,1) the expected value and ITEM(n,2) the resolved
        ' column index as text. With 11 rows, at most 10 conditions fit beside the key.
        Dim ITEM(10, 3) As String
        Dim OBJ
        Dim 取得項目名() As String = Nothing
        Dim 件数 As Integer = 0
        Dim ANS As Boolean = False

        Dim 条件1 As String = 条件
        条件1 = Regex.Replace(条件1, "\band\b", "AND", RegexOptions.IgnoreCase)

        Try
            ITEM(0, 0) = 項目
            ITEM(0, 1) = 値

            項目数 = 1
            ' The condition string is split on the literal text AND after any standalone "and" has
            ' been uppercased. Each piece must contain "=", otherwise indexing 項目配列(1) throws.
            ' Quotes are removed and the pieces are trimmed, so "HCD='3'" becomes name HCD, value
            ' 3.
            If 条件 <> "" Then
                条件配列 = Split(条件1, "AND")
                For I = 0 To 条件配列.Length - 1
                    項目配列 = Split(条件配列(I), "=")
                    ITEM(I + 1, 0) = 項目配列(0).Replace("""", "").Replace("'", "").Trim
                    ITEM(I + 1, 1) = 項目配列(1).Replace("""", "").Replace("'", "").Trim
                    If ITEM(I + 1, 0) = "HCD" Then
                        Dim SYONO As Integer = Val(ITEM(I + 1, 1))
                    End If
                    項目数 = 項目数 + 1
                Next
            End If
            '
            For I = 0 To FDWFLD.GetLength(0) - 1
                ' If no FDWFLD row names this table, 要素数 stays 0 and the first row's column list
                ' is used.
                If FDWFLD(I, 0) = テーブル Then
                    要素数 = I
                    Exit For
                End If
            Next
            取得項目名 = Split(FDWFLD(要素数, 1), ",")

            ' Resolution stops at the first empty ITEM name, which marks the end of the pairs that
            ' were filled.
            For J = 0 To ITEM.GetLength(0) - 1
                If ITEM(J, 0) = "" Then
                    Exit For
                End If
                For I = 0 To 取得項目名.Length - 1
                    取得項目名(I) = 取得項目名(I).Replace("""", "")
                    If ITEM(J, 0) = 取得項目名(I) Then
                        ITEM(J, 2) = CStr(I)
                        Exit For
                    End If
                Next
            Next
            '
            OBJ = OBJ_SET(テーブル)
            ' A table for which OBJ_SET returns Nothing is reported as having no match, not as an
            ' error.
            If OBJ Is Nothing Then
                Return False
            End If
            For I = 0 To OBJ.GetLength(1) - 1
                ' Example: key AMT=5 with conditions SEL=1 AND HCD=3 gives 項目数 = 3. A row with AMT
                ' 5 and SEL 1 but HCD 4 reaches 件数 = 2 and is passed over. Only a row matching all
                ' three reaches 3 and ends the scan.
                If OBJ(ITEM(0, 2), I) = ITEM(0, 1) Then
                    件数 = 1
                    For J = 1 To 項目数 - 1
                        If OBJ(ITEM(J, 2), I) = ITEM(J, 1) Then
                            件数 = 件数 + 1
                        End If
                    Next
                    If 件数 = 項目数 Then
                        ANS = True
                        Exit For
                    End If
                End If
            Next
            Return ANS
        Catch ex As Exception
            Throw New Exception("ワーク有 " & ex.Message, ex)
        Finally
        End Try
    End Function
    'PRIVATE
    Private Function ワーク参照1(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String()
        ' Returns several adjacent column values from the first row at or after ST_POS that
        ' matches every pair in 条件. Unlike ワーク有, 条件 must be non-empty and must use uppercase AND,
        ' because there is no key pair and no case normalization.
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim X As Integer = 0
        Dim 条件配列() As String = Nothing
        Dim 項目配列() As String = Nothing

        Dim 項目数 As Integer = 0
        Dim 要素数 As Integer = 0
        Dim ITEM(10, 3) As String
        Dim OBJ
        Dim 取得データ As String = ""
        Dim 取得項目位置 As Integer = 0
        Dim 取得項目名() As String = Nothing
        Dim 該当読み込み数 As Integer = 0
        Dim 件数 As Integer = 0
        Dim 配列数 As Integer = -1
        Dim rtn(0) As String

        Try

            条件配列 = Split(条件, "AND")
            For I = 0 To 条件配列.Length - 1
                項目配列 = Split(条件配列(I), "=")
                ITEM(I, 0) = 項目配列(0).Replace("""", "").Replace("'", "").Trim
                ITEM(I, 1) = 項目配列(1).Replace("""", "").Replace("'", "").Trim
                項目数 = 項目数 + 1
            Next

            '取得項目名()取得用-----------------------------------------------------
            For I = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(I, 0) = テーブル Then
                    要素数 = I
                    Exit For
                End If
            Next
            取得項目名 = Split(FDWFLD(要素数, 1), ",")

            For J = 0 To ITEM.GetLength(0) - 1
                If ITEM(J, 0) = "" Then
                    Exit For
                End If
                For I = 0 To 取得項目名.Length - 1
                    取得項目名(I) = 取得項目名(I).Replace("""", "")
                    If ITEM(J, 0) = 取得項目名(I) Then
                        ITEM(J, 2) = CStr(I)
                        Exit For
                    End If
                Next
            Next
            '----------------------------------------------------------------------
            '
            取得データ = 項目.Replace("[]", "01")

            ' "[]" in 項目 becomes "01", so "AMT[]" finds column AMT01. The value at the same index
            ' in FDWFLD column 3 gives how many columns to read. For example, "3" returns AMT01's
            ' column and the two after it.
            For J = 0 To 取得項目名.Length - 1
                If 取得データ = 取得項目名(J) Then
                    取得項目位置 = J
                    条件配列 = Nothing
                    条件配列 = Split(FDWFLD(要素数, 3), ",")
                    条件配列(J) = 条件配列(J).Replace("""", "")
                    該当読み込み数 = Int32.Parse(条件配列(J))
                    Exit For
                End If
            Next
            ' If the name is not found, 該当読み込み数 stays 0 and this creates an empty array, so
            ' callers get no values.
            ReDim rtn(該当読み込み数 - 1)

            OBJ = OBJ_SET(テーブル)

            ' ST_POS lets callers resume a scan after an earlier hit, and a count is restarted for
            ' each row.
            For I = ST_POS To OBJ.GetLength(1) - 1
                件数 = 0
                For J = 0 To 項目数 - 1
                    If OBJ(ITEM(J, 2), I) = ITEM(J, 1) Then
                        件数 = 件数 + 1
                    End If
                Next
                If 件数 = 項目数 Then
                    配列数 = -1
                    ' 配列数 restarts at -1 for each match, so rtn always fills from index 0.
                    For X = 取得項目位置 To 取得項目位置 + 該当読み込み数 - 1
                        配列数 = 配列数 + 1
                        rtn(配列数) = OBJ(X, I)
                    Next

                    Return rtn
                End If
            Next

            ' With no matching row, the array still has its sized length, but every element is
            ' Nothing.
            Return rtn

        Catch ex As Exception
            Throw New Exception("ワーク参照1 " & ex.Message, ex)
        Finally
        End Try

    End Function
    'PRIVATE
    Private Function ワーク参照2(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer) As String
        ' Returns the single value of column 項目 from the first row at or after ST_POS that matches
        ' all pairs in 条件, or an empty string if none does.
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim 条件配列() As String = Nothing
        Dim 項目配列() As String = Nothing

        Dim 項目数 As Integer = 0
        Dim 要素数 As Integer = 0
        Dim ITEM(10, 3) As String
        Dim OBJ
        Dim 取得データ As String = ""
        Dim 取得項目位置 As Integer = 0
        Dim 取得項目名() As String = Nothing
        Dim 件数 As Integer = 0
        Dim rtn As String = ""

        Try

            条件配列 = Split(条件, "AND")
            For I = 0 To 条件配列.Length - 1
                項目配列 = Split(条件配列(I), "=")
                ITEM(I, 0) = 項目配列(0).Replace("""", "").Replace("'", "").Trim
                ITEM(I, 1) = 項目配列(1).Replace("""", "").Replace("'", "").Trim
                項目数 = 項目数 + 1
            Next

            '取得項目名()取得用-----------------------------------------------------
            For I = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(I, 0) = テーブル Then
                    要素数 = I
                    Exit For
                End If
            Next
            取得項目名 = Split(FDWFLD(要素数, 1), ",")

            For J = 0 To ITEM.GetLength(0) - 1
                If ITEM(J, 0) = "" Then
                    Exit For
                End If
                For I = 0 To 取得項目名.Length - 1
                    取得項目名(I) = 取得項目名(I).Replace("""", "")
                    If ITEM(J, 0) = 取得項目名(I) Then
                        ITEM(J, 2) = CStr(I)
                        Exit For
                    End If
                Next
            Next
            '----------------------------------------------------------------------
            取得データ = 項目
            ' If 項目 is not a known column, 取得項目位置 stays 0 and the first column's value is returned
            ' for a matching row.
            For J = 0 To 取得項目名.Length - 1
                If 取得データ = 取得項目名(J) Then
                    取得項目位置 = J
                    Exit For
                End If
            Next

            OBJ = OBJ_SET(テーブル)

            For I = ST_POS To OBJ.GetLength(1) - 1
                件数 = 0
                For J = 0 To 項目数 - 1
                    If OBJ(ITEM(J, 2), I) = ITEM(J, 1) Then
                        件数 = 件数 + 1
                    End If
                Next
                If 件数 = 項目数 Then
                    rtn = OBJ(取得項目位置, I)
                    Return rtn
                End If
            Next

            Return rtn

        Catch ex As Exception
            Throw New Exception("ワーク参照2 " & ex.Message, ex)
        Finally
        End Try
    End Function
   
    ''' <summary>
    ''' テーブルソートを行う
    ''' </summary>
    ''' <param name="KEY1"></param>
    ''' <param name="KEY2"></param>
    ''' <param name="KEY3"></param>
    ''' <param name="KEY4"></param>
    ''' <param name="KEY5"></param>
    ''' <param name="KEY6"></param>
    ''' <param name="テーブル"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SORT_TBL(ByVal テーブル As String, ByVal KEY1 As String, ByVal KEY2 As String, ByVal KEY3 As String, ByVal KEY4 As String, ByVal KEY5 As String, ByVal KEY6 As String) As Boolean
        ' Sorts the rows of a work table in place, ascending on up to six column names, and
        ' returns True on completion. Each key must be one of the names in the table's FDWFLD
        ' column list.
        Dim I As Integer = 0
        Dim DR As DataRow
        Dim OBJ
        Dim 要素数 As Integer = 0
        Dim 取得項目名() As String = Nothing
        Dim IO2 As DataTable = New DataTable("wTable")
        Dim DV As DataView
        Dim SORT_TEXT As String
        Dim ROW As Integer = 0
        Dim Rec As DataRowView
        SORT_TBL = False

        Try
            OBJ = OBJ_SET(テーブル)
            '
            For I = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(I, 0) = テーブル Then
                    要素数 = I
                    Exit For
                End If
            Next
            取得項目名 = Split(FDWFLD(要素数, 1), ",")
            '
            For I = 0 To 取得項目名.GetLength(0) - 1
                取得項目名(I) = 取得項目名(I).Replace("""", "")
                ' Columns added by name alone are String columns, so sorting is textual. For
                ' example, "10" sorts before "9".
                IO2.Columns.Add(取得項目名(I))
            Next
            '
            For I = 0 To OBJ.getlength(1) - 1
                DR = IO2.NewRow()
                For ROW = 0 To 取得項目名.Length - 1
                    DR(取得項目名(ROW)) = OBJ(ROW, I)
                Next
                'DRタグからデータをセット
                IO2.Rows.Add(DR)
            Next
            ' AcceptChanges marks the copied rows as unchanged before the view is built over them.
            IO2.AcceptChanges()
            'ソートを行う
            DV = New DataView(IO2)
            SORT_TEXT = ""
            If KEY1 <> "" Then
                SORT_TEXT = SORT_TEXT & KEY1 & " ASC "
            End If
            If KEY2 <> "" Then
                SORT_TEXT = SORT_TEXT & "," & KEY2 & " ASC "
            End If
            If KEY3 <> "" Then
                SORT_TEXT = SORT_TEXT & "," & KEY3 & " ASC "
            End If
            If KEY4 <> "" Then
                SORT_TEXT = SORT_TEXT & "," & KEY4 & " ASC "
            End If
            If KEY5 <> "" Then
                SORT_TEXT = SORT_TEXT & "," & KEY5 & " ASC "
            End If
            If KEY6 <> "" Then
                SORT_TEXT = SORT_TEXT & "," & KEY6 & " ASC "
            End If
            ' Each key is joined with " ASC ", so KEY1 = "HCD" and KEY2 = "NO" give "HCD ASC ,NO
            ' ASC ".
            DV.Sort = SORT_TEXT
            '読み直す
            ROW = 0
            ' The sorted view is written back row by row over the array returned by OBJ_SET, so
            ' the row count is unchanged and only the order moves.
            For Each Rec In DV
                For I = 0 To 取得項目名.Length - 1
                    ' Cells that come back as DBNull are stored as empty strings, so later
                    ' equality scans compare against "" and not against a null.
                    If IsDBNull(Rec(取得項目名(I))) = False Then
                        OBJ(I, ROW) = Rec(取得項目名(I))
                    Else
                        OBJ(I, ROW) = ""
                    End If
                Next
                ROW = ROW + 1
            Next
            DV = Nothing
            SORT_TBL = True
        Catch ex As Exception
            Throw New Exception("SORT_TBL " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' ワーク削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ワーク削除() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' ワークに値を更新する
    ''' </summary>
    ''' <param name="テーブル"></param>
    ''' <param name="項目"></param>
    ''' <param name="条件"></param>
    ''' <param name="ST_POS"></param>
    ''' <param name="値"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ワーク更新(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer, ByVal 値 As Integer) As Boolean
        ' Writes 値 into column 項目 of the first row at or after ST_POS that matches every pair in
        ' 条件. Returns True only if such a row was found.
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim 条件配列() As String = Nothing
        Dim 項目配列() As String = Nothing

        Dim 項目数 As Integer = 0
        Dim 要素数 As Integer = 0
        Dim ITEM(10, 3) As String
        Dim OBJ
        Dim 取得データ As String = ""
        Dim 取得項目位置 As Integer = 0
        Dim 取得項目名() As String = Nothing
        Dim 件数 As Integer = 0
        Dim ANS As Boolean = False


        Try
            条件配列 = Split(条件, "AND")
            For I = 0 To 条件配列.Length - 1
                項目配列 = Split(条件配列(I), "=")
                ITEM(I, 0) = 項目配列(0).Replace("""", "").Replace("'", "").Trim
                ITEM(I, 1) = 項目配列(1).Replace("""", "").Replace("'", "").Trim
                項目数 = 項目数 + 1
            Next

            '取得項目名()取得用-----------------------------------------------------
            For I = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(I, 0) = テーブル Then
                    要素数 = I
                    Exit For
                End If
            Next
            取得項目名 = Split(FDWFLD(要素数, 1), ",")

            For J = 0 To ITEM.GetLength(0) - 1
                If ITEM(J, 0) = "" Then
                    Exit For
                End If
                For I = 0 To 取得項目名.Length - 1
                    取得項目名(I) = 取得項目名(I).Replace("""", "")
                    If ITEM(J, 0) = 取得項目名(I) Then
                        ITEM(J, 2) = CStr(I)
                        Exit For
                    End If
                Next
            Next
            '---------------------------------------------
            取得データ = 項目
            For J = 0 To 取得項目名.Length - 1
                If 取得データ = 取得項目名(J) Then
                    取得項目位置 = J
                    Exit For
                End If
            Next
            OBJ = OBJ_SET(テーブル)
            ' Only the first matching row is updated. Callers that need more matches call again
            ' with a later ST_POS.
            For I = ST_POS To OBJ.GetLength(1) - 1
                件数 = 0
                For J = 0 To 項目数 - 1
                    If OBJ(ITEM(J, 2), I) = ITEM(J, 1) Then
                        件数 = 件数 + 1
                    End If
                Next
                If 件数 = 項目数 Then
                    ' If 項目 is not a known column, 取得項目位置 stays 0 and column 0 is overwritten.
                    OBJ(取得項目位置, I) = 値
                    ANS = True
                    Exit For
                End If
            Next
            Return ANS

        Catch ex As Exception
            Throw New Exception("ワーク更新 " & ex.Message, ex)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' 選択解除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 選択解除() As Boolean
        ' Clears the SEL flag on insurer master rows through DBC.ExecuteSql5.
        Dim SQLtxt As String = ""
        Dim ANS As Long = 0

        選択解除 = False

        Try

            SQLtxt = ""
            ' The statement has no WHERE clause, so it resets SEL on every row of the table.
            SQLtxt &= "UPDATE 保険者マスタ"
            SQLtxt &= " SET SEL = 0"
            ANS = DBC.ExecuteSql5(SQLtxt)

            ' True is returned only when the value from ExecuteSql5 is above 0, so an empty table
            ' gives False even though nothing failed.
            If ANS > 0 Then
                選択解除 = True
            End If

        Catch ex As Exception
            Throw New Exception("選択解除エラー " & ex.Message, ex)
        Finally
        End Try
    End Function
End Class
