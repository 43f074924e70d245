' Updates in-memory work tables and the 保険者マスタ data. ワーク更新 parses a simple equality condition and
' maps its column names to positions using the comma-separated header list in FDWFLD. It then
' writes a value into the first matching record of the array returned by OBJ_SET. 選択解除 clears the
' SEL flag in the 保険者マスタ database table, and 保険者マスタ_READ reloads the 保険者マスタ array from that table,
' placing each row at the index given by its HCD.
Imports General.globals

Partial Public Class FPDCLASSck

    Public Function ワーク更新(ByVal テーブル As String, 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer, ByVal 値 As Integer) As Boolean
        Dim sql As String
        Dim i As Integer
        Dim j As Integer
        Dim No As Integer
        Dim tmpstr() As String = Nothing
        Dim tmpstr_2() As String = Nothing
        Dim tmpcnt As Integer = 0
        Dim key_pos As Integer = 0
        Dim set_pos As Integer = 0
        Dim key(10, 3) As String
        Dim OBJ_WK As Object
        Dim flg As Boolean = False
        Dim FDWCOL_SET As String = ""
        Dim COL_POS As Integer = 0
        Dim tmpstr_H() As String = Nothing
        Dim cnt As Integer = 0
        Dim set_cnt As Integer = 0
        Dim i_max As Integer = 0
        Dim ret_flg As Boolean = False
        Try
            ' The condition is split on the literal "AND", then each part on "=", with double and
            ' single quotes stripped; "HCD = '012' AND TCD = '01'" gives key(0) = HCD/012, key(1)
            ' = TCD/01 and tmpcnt = 2. key holds at most 11 conditions.
            tmpstr = Split(条件, "AND")
            For i = 0 To tmpstr.Length - 1
                tmpstr_2 = Split(tmpstr(i), "=")
                key(i, 0) = tmpstr_2(0).Replace(Chr(34), "").Replace("'", "").Trim
                key(i, 1) = tmpstr_2(1).Replace(Chr(34), "").Replace("'", "").Trim
                tmpcnt = tmpcnt + 1
            Next
            '===================================================================
            For i = 0 To FDWFLD.GetLength(0) - 1
                ' If no FDWFLD row names the table, set_pos stays 0 and the first row's column
                ' list is used.
                If FDWFLD(i, 0) = テーブル Then
                    set_pos = i
                    Exit For
                End If
            Next
            tmpstr_H = Split(FDWFLD(set_pos, 1), ",")
            '===================================================================
            For i = 0 To tmpstr_H.Length - 1
                tmpstr_H(i) = tmpstr_H(i).Replace(Chr(34), "")
            Next
            ' key(j, 2) receives the header position of each condition's column name, and the loop
            ' stops at the first empty key slot.
            For j = 0 To key.GetLength(0) - 1
                If key(j, 0) = "" Then Exit For
                For i = 0 To tmpstr_H.Length - 1
                    If key(j, 0) = tmpstr_H(i) Then
                        key(j, 2) = CStr(i)
                        Exit For
                    End If
                Next
            Next

            FDWCOL_SET = 項目

            ' If 項目 is not in the header list, COL_POS stays 0 and the first column is written.
            For j = 0 To tmpstr_H.Length - 1
                If FDWCOL_SET = tmpstr_H(j) Then
                    COL_POS = j : Exit For
                End If
            Next
            '-------------------------------------------------

            OBJ_WK = OBJ_SET(テーブル)

            ' OBJ_WK is indexed (column, record). Records before ST_POS are skipped, and only the
            ' first record matching every key pair is updated.
            For i = ST_POS To OBJ_WK.GetLength(1) - 1
                set_cnt = 0
                '===================================================================
                For j = 0 To tmpcnt - 1
                    'キーの値をすべて含むレコードを探して置き換える。
                    If OBJ_WK(key(j, 2), i) = key(j, 1) Then
                        set_cnt = set_cnt + 1
                    End If
                Next
                If set_cnt = tmpcnt Then
                    OBJ_WK(COL_POS, i) = 値
                    ret_flg = True
                    Exit For
                End If
            Next
            ' False means no record at or after ST_POS matched all conditions.
            Return ret_flg
        Catch ex As Exception
            Throw New Exception("ワーク更新 " + ex.Message, ex)
        Finally

        End Try
    End Function
    Public Function 選択解除() As Boolean
        Dim sql As String
        sql = ""
        選択解除 = False
        Try
            sql = ""
            sql += "UPDATE 保険者マスタ"
            sql += " SET SEL = 0"
            ' The UPDATE has no WHERE clause, so it targets every row. The function returns True
            ' only when ExecuteSql5's result converts to a number above zero.
            If CLng(DBC.ExecuteSql5(sql)) > 0 Then
                選択解除 = True
            End If

        Catch ex As Exception
            Throw New Exception("選択解除エラー " + ex.Message, ex)
        Finally

        End Try
    End Function
    Public Function 保険者マスタ_READ() As Boolean
        ' Each call reallocates the array at 21 by 1001 and discards earlier contents. An HCD
        ' outside 0..1000 raises an index error, which is rewrapped below.
        ReDim 保険者マスタ(20, 1000)
        Dim sql As String = ""
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim row As Integer = 0

        保険者マスタ_READ = True

        Try
            '------------------------------------------------------------------------------------------------------------------------------------------------------

            sql = "SELECT * FROM 保険者マスタ"
            READER = DBC.ExecuteSql2(sql)

            If READER.HasRows Then
                Do While READER.Read

                    ' HCD selects the row, so code 7 lands in row 7 with column 1 holding "007".
                    ' Duplicate HCD values overwrite earlier rows, and unused rows stay empty.
                    row = READER("HCD")
                    保険者マスタ(0, row) = Decimal.Parse(READER("TCD")).ToString("00")
                    保険者マスタ(1, row) = Decimal.Parse(READER("HCD")).ToString("000")
                    保険者マスタ(2, row) = 0
                    保険者マスタ(3, row) = 0
                    保険者マスタ(4, row) = READER("DIV")
                    保険者マスタ(5, row) = 0
                    保険者マスタ(6, row) = READER("TNM")
                    保険者マスタ(7, row) = READER("HNM")
                    保険者マスタ(8, row) = ""
                    保険者マスタ(9, row) = ""
                    保険者マスタ(10, row) = ""
                    保険者マスタ(11, row) = READER("SEL")
                    保険者マスタ(12, row) = 0
                    保険者マスタ(13, row) = 0
                    保険者マスタ(14, row) = 0

                    ' Old and new codes are copied only when not DBNull; otherwise columns 15 and
                    ' 16 stay Nothing.
                    If IsDBNull(READER("OLDHCD")) = False Then
                        保険者マスタ(15, row) = READER("OLDHCD")
                    End If

                    If IsDBNull(READER("NEWHCD")) = False Then
                        保険者マスタ(16, row) = READER("NEWHCD")
                    End If

                Loop
            End If

        Catch ex As Exception
            ' The function never returns False. Failures surface as this exception, with the
            ' original as its inner exception.
            Throw New Exception("保険者マスタ取得エラー " + ex.Message, ex)
        Finally
            If READER IsNot Nothing Then
                READER.Dispose()
            End If

        End Try
    End Function
End Class
