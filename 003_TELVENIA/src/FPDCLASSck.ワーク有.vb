' Looks up, reads, updates and sorts in-memory work tables, and loads and resets the 保険者マスタ
' database table. Each work table is a two-dimensional array indexed (column, row) returned by
' OBJ_SET. Its column order comes from FDWFLD, whose rows hold the table name in column 0 and a
' quoted, comma-separated field list in column 1. The lookup and update functions parse a
' "name=value AND name=value" string into the JYOKEN grid, map each name to its column position,
' and then act on the first row whose cells equal every value. SORT_TBL reorders rows through a
' DataView. Every failure is rethrown with the function name prefixed.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' ワーク有
    ''' </summary>
    ''' <param name="値">値</param>
    ''' <param name="テーブル">ワークテーブル名</param>
    ''' <param name="項目">項目</param>
    ''' <param name="条件">条件</param>
    ''' <returns>True=有,False=無</returns>
    Public Function ワーク有(ByVal 値 As String,
                             ByVal テーブル As String,
                             ByVal 項目 As String,
        Optional ByVal 条件 As String = "") As Boolean
        Dim ss As Integer = 0
        Dim tt As Integer = 0
        Dim CM() As String = Nothing
        Dim MM() As String = Nothing
        Dim MAX_GYO As Integer = 0
        Dim MAX_RETU As Integer = 0
        ' JYOKEN holds one condition per row: column 0 is the field name, 1 the expected value,
        ' and 2 the field's column position as text. Rows 0 to 10 allow 11 conditions, so more
        ' terms throw and surface as the wrapped exception.
        Dim JYOKEN(10, 3) As String
        Dim wSET As Object
        Dim wFLD() As String = Nothing
        Dim wKENSU As Integer = 0
        Dim wFLG As Boolean = False
        Dim w条件 As String = 条件
        ' Only the exact spellings "and" and "And" are normalized, so the split below on "AND"
        ' catches them; other casings such as "aNd" are left unsplit.
        w条件 = w条件.Replace("and", "AND")
        w条件 = w条件.Replace("And", "AND")
        Try
            '------------------------------------------------------------------------------
            '   出力
            '------------------------------------------------------------------------------
            JYOKEN(0, 0) = 項目
            ' Row 0 is always the key pair 項目 = 値, so a call with an empty 条件 still has one
            ' condition and MAX_GYO starts at 1.
            JYOKEN(0, 1) = 値
            MAX_GYO = 1
            If 条件 = "" Then GoTo L_0500
            ' Example: 条件 "TCD='01' and DIV=1" becomes "TCD='01' AND DIV=1". It splits into
            ' "TCD='01' " and " DIV=1", fills rows 1 and 2 with (TCD, 01) and (DIV, 1), and leaves
            ' MAX_GYO at 3.
            CM = Split(w条件, "AND")
            For ss = 0 To CM.Length - 1
                MM = Split(CM(ss), "=")
                ' Double and single quotes are stripped and the text is trimmed, so quoted and
                ' unquoted literals compare the same. A term without "=" leaves MM with one
                ' element, and MM(1) then throws.
                JYOKEN(ss + 1, 0) = MM(0).Replace("""", "").Replace("'", "").Trim
                JYOKEN(ss + 1, 1) = MM(1).Replace("""", "").Replace("'", "").Trim
                If JYOKEN(ss + 1, 0) = "HCD" Then
                    Dim wHCD As Integer = Val(JYOKEN(ss + 1, 1))
                End If

                MAX_GYO += 1
            Next
L_0500:
            '------------------------------------------------------------------------------
            '   テーブル項目取得
            '------------------------------------------------------------------------------
            For ss = 0 To FDWFLD.GetLength(0) - 1
                ' The table is found by name in column 0 of FDWFLD. If no row matches, MAX_RETU
                ' stays 0 and the first entry's field list is used.
                If FDWFLD(ss, 0) = テーブル Then
                    MAX_RETU = ss
                    Exit For
                End If
            Next
            ' Column 1 of the matched FDWFLD row lists the fields in the same order as the first
            ' index of the work array. Quotes are removed inside the loop below.
            wFLD = Split(CStr(FDWFLD(MAX_RETU, 1)), ",")
            '   保険者項目の対応位置
            For tt = 0 To JYOKEN.GetLength(0) - 1
                ' An unset row compares equal to "" in VB string comparison, so the loop stops at
                ' the first unused condition row.
                If JYOKEN(tt, 0) = "" Then Exit For
                For ss = 0 To wFLD.Length - 1
                    wFLD(ss) = wFLD(ss).Replace("""", "")
                    ' The position is stored as text and later used as the first index into wSET.
                    ' A name missing from the field list leaves column 2 unset.
                    If JYOKEN(tt, 0) = wFLD(ss) Then
                        JYOKEN(tt, 2) = CStr(ss)
                        Exit For
                    End If
                Next
            Next
            ' The result is used as a (column, row) array whose second dimension is the row count.
            wSET = OBJ_SET(テーブル)
            ' A missing work table yields False instead of an exception.
            If wSET Is Nothing Then
                Return False
            End If
            For ss = 0 To wSET.GetLength(1) - 1
                ' The key column is tested first, and only rows that pass it go on to count the
                ' remaining terms.
                If wSET(JYOKEN(0, 2), ss) = JYOKEN(0, 1) Then
                    wKENSU = 1
                    For tt = 1 To MAX_GYO - 1
                        If wSET(JYOKEN(tt, 2), ss) = JYOKEN(tt, 1) Then
                            wKENSU += 1
                        End If
                    Next
                    ' wKENSU starts at 1 for the key, so equality with MAX_GYO means every term
                    ' matched. The scan stops at the first such row.
                    If wKENSU = MAX_GYO Then
                        wFLG = True
                        Exit For
                    End If
                End If
            Next

            Return wFLG
        Catch ex As Exception
            ' Index and parse errors raised above are rethrown with the function name prepended
            ' and the original kept as the inner exception.
            Throw New Exception("ワーク有 " & ex.Message, ex)
        Finally
        End Try
    End Function


    ''' <summary>
    ''' ワーク参照１（配列）
    ''' </summary>
    ''' <param name="テーブル">ワークテーブル名</param>
    ''' <param name="項目">項目</param>
    ''' <param name="条件">条件</param>
    ''' <param name="ST_POS">始めの行</param>
    Public Function ワーク参照1(
     ByVal テーブル As String,
     ByVal 項目 As String,
     ByVal 条件 As String,
     ByVal ST_POS As Integer) As String()
        Dim ss As Integer = 0
        Dim tt As Integer = 0
        Dim MM As Integer = 0
        Dim CM() As String = Nothing
        Dim MM2() As String = Nothing
        Dim MAX_GYO As Integer = 0
        Dim MAX_RETU As Integer = 0
        Dim JYOKEN(10, 3) As String
        Dim wSET As Object
        Dim wFLD As String = ""
        Dim wFCNT As Integer = 0
        Dim WORK() As String = Nothing
        Dim wSI As Integer = 0
        Dim wKEN As Integer = 0
        Dim wKAI As String() = Nothing
        ' kCNT is the write index into wKAI. It is reset to -1 before copying, so the first value
        ' lands at index 0.
        Dim kCNT As Integer = -1
        ReDim wKAI(0)
        Try
            '   条件が複数の場合
            CM = Split(条件, "AND")
            ' There is no separate key argument and no case normalization here. 条件 must hold at
            ' least one "name=value" term joined by uppercase "AND", because an empty string
            ' splits into one element without "=" and MM2(1) throws.
            For ss = 0 To CM.Length - 1
                MM2 = Split(CM(ss), "=")
                JYOKEN(ss, 0) = MM2(0).Replace("""", "").Replace("'", "").Trim
                JYOKEN(ss, 1) = MM2(1).Replace("""", "").Replace("'", "").Trim
                MAX_GYO += 1
            Next
            '------------------------------------------------------------------------------
            '   テーブル項目取得
            '------------------------------------------------------------------------------
            For ss = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(ss, 0) = テーブル Then
                    MAX_RETU = ss
                    Exit For
                End If
            Next
            ' Quotes are stripped from the whole list before splitting, so WORK holds bare field
            ' names.
            WORK = Split(CStr(FDWFLD(MAX_RETU, 1)).Replace("""", ""), ",")
            '   保険者項目の対応位置
            For tt = 0 To JYOKEN.GetLength(0) - 1
                If JYOKEN(tt, 0) = "" Then Exit For
                For ss = 0 To WORK.Length - 1
                    WORK(ss) = WORK(ss).Replace("""", "")
                    If JYOKEN(tt, 0) = WORK(ss) Then
                        JYOKEN(tt, 2) = CStr(ss)
                        Exit For
                    End If
                Next
            Next
            ' A 項目 containing "[]" names a repeated field. Replacing it with "01" locates the
            ' first member, for example "XX[]" becomes "XX01".
            wFLD = 項目.Replace("[]", "01")
            For ss = 0 To WORK.Length - 1
                If wFLD = WORK(ss) Then
                    wSI = ss
                    Erase CM
                    ' Column 3 of the same FDWFLD row is a comma list aligned with the field list,
                    ' and the entry at the field's position gives how many consecutive columns to
                    ' return. Example: with fields "A,B01,B02,B03", entry "3" at position 1 and 項目
                    ' "B[]", wSI is 1 and wKEN is 3, so columns 1 to 3 are copied.
                    CM = Split(CStr(FDWFLD(MAX_RETU, 3)), ",")
                    CM(ss) = CM(ss).Replace("""", "")
                    ' Integer.Parse throws on a blank or non-numeric entry, and that error
                    ' surfaces through the wrapped exception.
                    wKEN = Integer.Parse(CM(ss))
                    Exit For
                End If
            Next
            ' If 項目 matched no field, wKEN is still 0 and ReDim wKAI(-1) creates an empty array.
            ReDim wKAI(wKEN - 1)
            wSET = OBJ_SET(テーブル)
            ' The scan begins at ST_POS, so a caller can resume after an earlier hit. A start past
            ' the last row skips the loop.
            For ss = ST_POS To wSET.GetLength(1) - 1
                wFCNT = 0
                For tt = 0 To MAX_GYO - 1
                    If wSET(JYOKEN(tt, 2), ss) = JYOKEN(tt, 1) Then
                        wFCNT += 1
                    End If
                Next
                ' All MAX_GYO terms must match on the same row.
                If wFCNT = MAX_GYO Then
                    kCNT = -1
                    For MM = wSI To wSI + wKEN - 1
                        kCNT += 1
                        wKAI(kCNT) = CStr(wSET(MM, ss))
                    Next
                    Return wKAI
                End If
            Next

            ' When no row matches, the array still has wKEN elements, each left unset.
            Return wKAI
        Catch ex As Exception
            Throw New Exception("ワーク参照1 " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' ワーク参照２
    ''' </summary>
    ''' <param name="テーブル">ワークテーブル名</param>
    ''' <param name="項目">項目</param>
    ''' <param name="条件">条件</param>
    ''' <param name="ST_POS">始めの行</param>
    Public Function ワーク参照2(
     ByVal テーブル As String,
     ByVal 項目 As String,
     ByVal 条件 As String,
     ByVal ST_POS As Integer) As String
        Dim ss As Integer = 0
        Dim tt As Integer = 0
        Dim CM() As String = Nothing
        Dim MM() As String = Nothing
        Dim MAX_GYO As Integer = 0
        Dim MAX_RETU As Integer = 0
        Dim JYOKEN(10, 3) As String
        Dim wSET As Object
        Dim wFLD As String = ""
        Dim wFCNT As Integer = 0
        Dim WORK() As String = Nothing
        Dim wSI As Integer = 0
        Dim wKAI As String = ""
        Try
            '   条件が複数の場合
            CM = Split(条件, "AND")
            For ss = 0 To CM.Length - 1
                MM = Split(CM(ss), "=")
                JYOKEN(ss, 0) = MM(0).Replace("""", "").Replace("'", "").Trim
                JYOKEN(ss, 1) = MM(1).Replace("""", "").Replace("'", "").Trim
                MAX_GYO += 1
            Next
            '------------------------------------------------------------------------------
            '   テーブル項目取得
            '------------------------------------------------------------------------------
            For ss = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(ss, 0) = テーブル Then
                    MAX_RETU = ss
                    Exit For
                End If
            Next
            WORK = Split(CStr(FDWFLD(MAX_RETU, 1)).Replace("""", ""), ",")
            '   保険者項目の対応位置
            For tt = 0 To JYOKEN.GetLength(0) - 1
                If JYOKEN(tt, 0) = "" Then Exit For
                For ss = 0 To WORK.Length - 1
                    WORK(ss) = WORK(ss).Replace("""", "")
                    If JYOKEN(tt, 0) = WORK(ss) Then
                        JYOKEN(tt, 2) = CStr(ss)
                        Exit For
                    End If
                Next
            Next
            ' The exact field name is used here, with no "[]" expansion. If the name is not found,
            ' wSI stays 0 and the first column is read.
            wFLD = 項目
            For ss = 0 To WORK.Length - 1
                If wFLD = WORK(ss) Then
                    wSI = ss
                    Exit For
                End If
            Next
            wSET = OBJ_SET(テーブル)
            ' This is the same row scan as ワーク参照1, but only one cell of the first matching row is
            ' returned.
            For ss = ST_POS To wSET.GetLength(1) - 1
                wFCNT = 0
                For tt = 0 To MAX_GYO - 1
                    If wSET(JYOKEN(tt, 2), ss) = JYOKEN(tt, 1) Then
                        wFCNT += 1
                    End If
                Next
                If wFCNT = MAX_GYO Then
                    wKAI = CStr(wSET(wSI, ss))
                    Return wKAI
                End If
            Next
            ' When no row from ST_POS onward matches, the result is "".
            Return wKAI
        Catch ex As Exception
            Throw New Exception("ワーク参照2 " & ex.Message, ex)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' ワークテーブルソート
    ''' </summary>
    ''' <param name="テーブル">ワークテーブル名</param>
    ''' <returns>True=正常,False=エラー</returns>
    Public Function SORT_TBL(ByVal テーブル As String,
                             ByVal KEY1 As String,
                             ByVal KEY2 As String,
                             ByVal KEY3 As String,
                             ByVal KEY4 As String,
                             ByVal KEY5 As String,
                             ByVal KEY6 As String) As Boolean

        Dim ss As Integer = 0
        Dim wKEY As Object
        Dim MAX_RETU As Integer = 0
        Dim wFLD() As String = Nothing
        Dim tt As Integer = 0
        ' Columns.Add with only a name creates String columns, so the sort compares text and "10"
        ' orders before "9".
        Dim TBL As New System.Data.DataTable("wTable")
        ' Every completed path returns True and errors are thrown, so the initial False is never
        ' the result.
        SORT_TBL = False
        Try
            '------------------------------------------------------------------------------
            '   ワークデーターテーブルをコピー
            '------------------------------------------------------------------------------
            wKEY = OBJ_SET(テーブル)
            For ss = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(ss, 0) = テーブル Then
                    MAX_RETU = ss
                    Exit For
                End If
            Next
            ' The field order here must match the first index of the work array, because cells are
            ' copied by position.
            wFLD = Split(CStr(FDWFLD(MAX_RETU, 1)), ",")
            For tt = 0 To wFLD.GetLength(0) - 1
                wFLD(tt) = wFLD(tt).Replace("""", "")
                TBL.Columns.Add(wFLD(tt))
            Next
            ' One DataRow is added per work row, so the table has exactly as many rows as the
            ' array.
            For ss = 0 To wKEY.getlength(1) - 1
                Dim R As DataRow = TBL.NewRow()
                For tt = 0 To wFLD.Length - 1
                    R(wFLD(tt)) = wKEY(tt, ss)
                Next
                TBL.Rows.Add(R)
            Next
            TBL.AcceptChanges()
            ''ソートする
            '' ワークテーブルをデータビューにコピー
            Dim WView As New DataView(TBL)
            Dim SortString As String = ""
            '------------------------------------------------------------------------------
            '   ソートするキー設定
            '------------------------------------------------------------------------------
            If KEY1 <> "" Then
                ' The keys are joined with commas into a DataView sort expression, each ascending,
                ' and must be column names from the field list. Example: KEY1 "TCD" and KEY2 "HCD"
                ' give "TCD ASC ,HCD ASC ".
                SortString = SortString & KEY1 & " ASC "
            End If
            If KEY2 <> "" Then
                SortString = SortString & "," & KEY2 & " ASC "
            End If
            If KEY3 <> "" Then
                SortString = SortString & "," & KEY3 & " ASC "
            End If
            If KEY4 <> "" Then
                SortString = SortString & "," & KEY4 & " ASC "
            End If
            If KEY5 <> "" Then
                SortString = SortString & "," & KEY5 & " ASC "
            End If
            If KEY6 <> "" Then
                SortString = SortString & "," & KEY6 & " ASC "
            End If
            WView.Sort = SortString
            '------------------------------------------------------------------------------
            '   ソートしたデータをワークに設定
            '------------------------------------------------------------------------------
            Dim i As Integer = 0
            ' The view enumerates rows in sorted order and i writes them back from row 0. The
            ' array keeps its size and only the row order changes.
            For Each wView2 As DataRowView In WView
                For tt = 0 To wFLD.Length - 1
                    ' DBNull cells are written back as "".
                    If Not IsDBNull(wView2(wFLD(tt))) Then
                        wKEY(tt, i) = wView2(wFLD(tt))
                    Else
                        wKEY(tt, i) = ""
                    End If
                Next
                i += 1
            Next

            WView = Nothing

            Return True

        Catch ex As Exception
            Throw New Exception("SORT_TBL " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' ワーク削除
    ''' </summary>
    ''' <returns>True=正常,False=エラー</returns>
    Public Function ワーク削除() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' ワーク更新
    ''' </summary>
    ''' <param name="値">更新する値</param>
    ''' <param name="テーブル">ワークテーブル名</param>
    ''' <param name="項目">項目</param>
    ''' <param name="条件">条件</param>
    ''' <param name="ST_POS">更新スタート行</param>
    ''' <returns>True=正常,False=エラー</returns>
    Public Function ワーク更新(
     ByVal テーブル As String,
     ByVal 項目 As String,
     ByVal 条件 As String,
     ByVal ST_POS As Integer,
     ByVal 値 As Integer) As Boolean
        Dim ss As Integer = 0
        Dim tt As Integer = 0
        Dim CM() As String = Nothing
        Dim MM() As String = Nothing
        Dim MAX_GYO As Integer = 0
        Dim MAX_RETU As Integer = 0
        Dim JYOKEN(10, 3) As String
        Dim wSET As Object
        Dim wFLD As String = ""
        Dim wFCNT As Integer = 0
        Dim WORK() As String = Nothing
        Dim wSI As Integer = 0
        Dim wFLG As Boolean = False
        Try
            '------------------------------------------------------------------------------
            '   出力
            '------------------------------------------------------------------------------
            CM = Split(条件, "AND")
            ' This uses the same condition parsing as ワーク参照2, so 条件 must contain at least one
            ' "name=value" term.
            For ss = 0 To CM.Length - 1
                MM = Split(CM(ss), "=")
                JYOKEN(ss, 0) = MM(0).Replace("""", "").Replace("'", "").Trim
                JYOKEN(ss, 1) = MM(1).Replace("""", "").Replace("'", "").Trim
                MAX_GYO += 1
            Next
            '------------------------------------------------------------------------------
            '   テーブル項目取得
            '------------------------------------------------------------------------------
            For ss = 0 To FDWFLD.GetLength(0) - 1
                If FDWFLD(ss, 0) = テーブル Then
                    MAX_RETU = ss
                    Exit For
                End If
            Next
            WORK = Split(CStr(FDWFLD(MAX_RETU, 1)).Replace("""", ""), ",")
            '   保険者項目の対応位置
            For tt = 0 To JYOKEN.GetLength(0) - 1
                If JYOKEN(tt, 0) = "" Then Exit For
                For ss = 0 To WORK.Length - 1
                    WORK(ss) = WORK(ss).Replace("""", "")
                    If JYOKEN(tt, 0) = WORK(ss) Then
                        JYOKEN(tt, 2) = CStr(ss)
                        Exit For
                    End If
                Next
            Next
            ' If 項目 is not in the field list, wSI stays 0 and the first column is the one
            ' overwritten.
            wFLD = 項目
            For ss = 0 To WORK.Length - 1
                If wFLD = WORK(ss) Then
                    wSI = ss
                    Exit For
                End If
            Next
            wSET = OBJ_SET(テーブル)
            ' The scan runs from ST_POS and changes only the first row on which every term
            ' matches.
            For ss = ST_POS To wSET.GetLength(1) - 1
                wFCNT = 0
                For tt = 0 To MAX_GYO - 1
                    If wSET(JYOKEN(tt, 2), ss) = JYOKEN(tt, 1) Then
                        wFCNT += 1
                    End If
                Next
                If wFCNT = MAX_GYO Then
                    ' 値 is an Integer and is stored directly into the late-bound array cell.
                    wSET(wSI, ss) = 値
                    wFLG = True
                    Exit For
                End If
            Next
            ' The result is True only when a row was written, and False when no row matched.
            Return wFLG
        Catch ex As Exception
            Throw New Exception("ワーク更新 " & ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' マスタ選択解除
    ''' </summary>
    Public Function 選択解除() As Boolean
        Dim SQLtx As String = ""
        Dim sqlRet As Long = 0
        選択解除 = False
        Try
            SQLtx = ""
            ' The UPDATE has no WHERE clause, so SEL is set to 0 on every row of 保険者マスタ.
            SQLtx &= "UPDATE 保険者マスタ"
            SQLtx &= " SET SEL = 0"
            sqlRet = DBC.ExecuteSql5(SQLtx)
            ' The result is True only when ExecuteSql5 returns a positive value, so an empty table
            ' yields False.
            If sqlRet > 0 Then
                選択解除 = True
            End If
        Catch ex As Exception
            Throw New Exception("選択解除エラー " & ex.Message, ex)
        Finally
        End Try

        Return 選択解除
    End Function

    ''' <summary>
    ''' 保険者マスタ取得
    ''' </summary>
    Public Function 保険者マスタ_READ() As Boolean
        Dim SQLtx As String = ""
        Dim dbRD As Odbc.OdbcDataReader = Nothing
        Dim HKEY As Integer
        ' ReDim without Preserve discards previously loaded data. Rows are addressed directly by
        ' HCD, so only codes 0 to 1000 fit, and a larger HCD throws.
        ReDim 保険者マスタ(20, 1000)
        保険者マスタ_READ = True
        Try
            SQLtx = "SELECT * FROM 保険者マスタ"
            dbRD = DBC.ExecuteSql2(SQLtx)
            ' When the query returns no rows, the freshly sized array stays unset and the function
            ' still returns True.
            If dbRD.HasRows Then
                While dbRD.Read
                    ' HCD is used as the second index, so a null or non-numeric HCD makes CInt
                    ' throw. TCD and HCD are parsed as Decimal and zero-padded: HCD 7 is stored as
                    ' "007" and TCD 3 as "03".
                    HKEY = CInt(dbRD("HCD"))
                    保険者マスタ(0, HKEY) = Decimal.Parse(CStr(dbRD("TCD"))).ToString("00")
                    保険者マスタ(1, HKEY) = Decimal.Parse(CStr(dbRD("HCD"))).ToString("000")
                    保険者マスタ(2, HKEY) = CStr(0)
                    保険者マスタ(3, HKEY) = CStr(0)
                    保険者マスタ(4, HKEY) = CStr(dbRD("DIV"))
                    保険者マスタ(5, HKEY) = CStr(0)
                    保険者マスタ(6, HKEY) = CStr(dbRD("TNM"))
                    保険者マスタ(7, HKEY) = CStr(dbRD("HNM"))
                    保険者マスタ(8, HKEY) = ""
                    保険者マスタ(9, HKEY) = ""
                    保険者マスタ(10, HKEY) = ""
                    保険者マスタ(11, HKEY) = CStr(dbRD("SEL"))
                    保険者マスタ(12, HKEY) = CStr(0)        '作成
                    保険者マスタ(13, HKEY) = CStr(0)       '商品
                    保険者マスタ(14, HKEY) = CStr(0)       'リスト
                    ' OLDHCD and NEWHCD are copied only when not null; otherwise slots 15 and 16
                    ' stay unset from the ReDim.
                    If IsDBNull(dbRD("OLDHCD")) Then
                    Else
                        保険者マスタ(15, HKEY) = CStr(dbRD("OLDHCD"))
                    End If
                    If IsDBNull(dbRD("NEWHCD")) Then
                    Else
                        保険者マスタ(16, HKEY) = CStr(dbRD("NEWHCD"))
                    End If

                End While
            Else
            End If
        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " & ex.Message, ex)
        Finally
            ' The reader is disposed in Finally whether the read loop completes or throws.
            If dbRD IsNot Nothing Then dbRD.Dispose()
        End Try
        ' Every non-throwing path returns True, including an empty table.
        Return True
    End Function
End Class
