' Each of the five functions queries one or two tables for one year, prefecture number and insurer
' number, turns each row into one comma-separated line and appends it to the text file at pPATH in
' code page 932. Each line begins with a quoted key made of "4F5", a two-digit row code, the last
' two digits of the year, the two-digit prefecture number and a three-digit insurer number looked
' up through Refer on 保険者マスタ. Each call resets OUTCNT, counts its own lines and, unless it deletes
' an empty file, adds them to CHKCNT in its Finally, so CHKCNT keeps a total across calls. Because
' every function appends, several calls to one path build a single file. Errors are rethrown with
' the function name added.
Partial Public Class FPDCLASSck

    '基FD024F1続06
    Public Function 基FD024F1続06(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Either returns True after the last row is written or throws; the False set below is
        ' never returned, because every failure leaves through the rethrow.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim pOUT As String = ""
        Dim existFlg As Boolean = False

        '基件データ1段目
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks which numbered column set is read: for example, pINDX 3 selects H11303,
        ' H11403, H11503 and H11603.
        SQL &= ",tb1.H113" & pINDX.ToString("00") & " As tb1_H113"
        SQL &= ",tb1.H114" & pINDX.ToString("00") & " As tb1_H114"
        SQL &= ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQL &= ",tb1.H116" & pINDX.ToString("00") & " As tb1_H116"

        SQL &= " from 様式24HF013N As tb1 "

        ' The year is compared as a quoted string, and single quotes in the input are doubled so
        ' they stay inside the literal.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns non-numeric input into 0, which matches no rows, so this call writes no lines.
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F1続06 = False

        ' Code page 932 (Shift_JIS) has no byte-order mark, so a newly created file that gets no
        ' lines is still zero bytes long when the Finally checks it.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer appends and is opened before the Try, so a failure here skips the Finally. If
        ' this call writes no lines, the Finally deletes the file only when it holds no lines at
        ' all, so lines appended by earlier calls to the same path are kept.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        existFlg = True
        Try
            ' OUTCNT is reset before the query runs, so if ExecuteSql2 fails the Finally adds 0 to
            ' CHKCNT rather than a count left over from an earlier call.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While (DR.Read)
                    ' The year column is converted to a Date here; a value that cannot be read as
                    ' a date raises an exception, which leaves through the Catch with no line
                    ' written for that row.
                    Dim p年度 As Date = DR.Item("tb1_年度")
                    Dim w年度 As String = DR.Item("tb1_年度")
                    Dim w都道府県 As String = DR.Item("tb1_都道府県番号")
                    ' The insurer number from the row is used as the HCD key, and the OLDHCD value
                    ' that Refer returns replaces it in the output key.
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号")) '新コード(３桁固定)        'CHK0215変換テーブルを参照しコード番号が新→旧と変換
                    ' A result of "0" is treated as no mapping, so the raw insurer number is used
                    ' on the next line.
                    If w保険者 = "0" Then w保険者 = ""  ''.2017.10.04
                    ' Val then "000" pads to three digits, for example "7" gives "007"; a number
                    ' with four or more digits is not cut, so the key grows longer.
                    Dim pHCDE_O As String = Val(If(w保険者 <> "", w保険者, DR.Item("tb1_保険者番号"))).ToString("000")

                    ' For example, p行 3 gives "03"; a value of 100 or more gives three digits and
                    ' shifts the rest of the key.
                    Dim w行 As String = p行.ToString("00")

                    pOUT = ""
                    ' With p行 3, year 2019, prefecture 13 and insurer 7, the key written is
                    ' "4F5031913007" in double quotes.
                    pOUT &= """" '１項目目
                    pOUT &= "4F5"
                    pOUT &= w行
                    pOUT &= p年度.ToString("yyyy").Substring(2, 2)
                    pOUT &= Val(DR.Item("tb1_都道府県番号")).ToString("00")
                    pOUT &= pHCDE_O
                    pOUT &= """" '１項目目
                    ' These three fields are always the literal 0 and are not read from the table.
                    pOUT &= "," & 0  '事務局コード
                    pOUT &= "," & 0  '一意の番号
                    pOUT &= "," & 0  '公表レベル

                    ' The four values follow in the same order as the selected columns, so a line
                    ' holds the key, three zeros and four values, eight fields in all.
                    pOUT &= "," & DR.Item("tb1_H113")
                    pOUT &= "," & DR.Item("tb1_H114")
                    pOUT &= "," & DR.Item("tb1_H115")
                    pOUT &= "," & DR.Item("tb1_H116")

                    sw.WriteLine(CNM_CUT(pOUT))
                    OUTCNT += 1

                End While
            End If

            ' The writer is closed before existFlg is cleared; if Close itself throws, existFlg
            ' stays True and the Finally tries Close again.
            sw.Close()
            existFlg = False

            ' The Finally still runs before this value reaches the caller, so the count and the
            ' empty-file check happen on success as well.
            Return True

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the function name.
            Throw New Exception("基FD024F1続06 " & ex.Message, ex)
        Finally
            If existFlg = True Then
                sw.Close()
            End If
            ' This runs on success and on failure. A file left with no lines at all is removed.
            ' Otherwise only this call's lines are added to the running total.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed last, on success and on failure alike; it stays Nothing if
            ' the query call failed before returning.
            If DR IsNot Nothing Then DR.Dispose()

        End Try

    End Function

    '基FD024F1続13
    Public Function 基FD024F1続13(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Builds the row-code 25 line from the eleven I-suffixed columns of 様式24HF01N, with the
        ' same filter, counting and file handling as the function above.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim pOUT As String = ""
        Dim existFlg As Boolean = False

        '基件データ1段目
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H011I As tb1_H011I"
        SQL &= ",tb1.H012I As tb1_H012I"
        SQL &= ",tb1.H013I As tb1_H013I"
        SQL &= ",tb1.H014I As tb1_H014I"
        SQL &= ",tb1.H015I As tb1_H015I"
        SQL &= ",tb1.H016I As tb1_H016I"
        SQL &= ",tb1.H017I As tb1_H017I"
        SQL &= ",tb1.H018I As tb1_H018I"
        SQL &= ",tb1.H019I As tb1_H019I"
        SQL &= ",tb1.H020I As tb1_H020I"
        ' The column list goes from H020I to H022I, so H021I is not part of the output.
        SQL &= ",tb1.H022I As tb1_H022I"

        SQL &= " from 様式24HF01N As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F1続13 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        existFlg = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While (DR.Read)
                    Dim p年度 As Date = DR.Item("tb1_年度")
                    Dim w年度 As String = DR.Item("tb1_年度")
                    Dim w都道府県 As String = DR.Item("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号")) '新コード(３桁固定)        'CHK0215変換テーブルを参照しコード番号が新→旧と変換
                    If w保険者 = "0" Then w保険者 = ""  ''.2017.10.04
                    Dim pHCDE_O As String = Val(If(w保険者 <> "", w保険者, DR.Item("tb1_保険者番号"))).ToString("000")

                    pOUT = ""
                    pOUT &= """" '１項目目
                    pOUT &= "4F5"
                    ' The row code is fixed here instead of being passed in; the functions that
                    ' follow use 26, 27 and 28 in the same place.
                    pOUT &= "25"
                    pOUT &= p年度.ToString("yyyy").Substring(2, 2)
                    pOUT &= Val(DR.Item("tb1_都道府県番号")).ToString("00")
                    pOUT &= pHCDE_O
                    pOUT &= """" '１項目目
                    ' Only one zero field follows the key here, so these lines have thirteen
                    ' fields: the key, one zero and eleven values.
                    pOUT &= "," & 0  '事務局コード

                    pOUT &= "," & DR.Item("tb1_H011I")
                    pOUT &= "," & DR.Item("tb1_H012I")
                    pOUT &= "," & DR.Item("tb1_H013I")
                    pOUT &= "," & DR.Item("tb1_H014I")
                    pOUT &= "," & DR.Item("tb1_H015I")
                    pOUT &= "," & DR.Item("tb1_H016I")
                    pOUT &= "," & DR.Item("tb1_H017I")
                    pOUT &= "," & DR.Item("tb1_H018I")
                    pOUT &= "," & DR.Item("tb1_H019I")
                    pOUT &= "," & DR.Item("tb1_H020I")
                    pOUT &= "," & DR.Item("tb1_H022I")

                    sw.WriteLine(CNM_CUT(pOUT))
                    OUTCNT += 1

                End While
            End If

            sw.Close()
            existFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F1続13 " & ex.Message, ex)
        Finally
            If existFlg = True Then
                sw.Close()
            End If
            ' As in the first function, an empty file is removed and CHKCNT is left unchanged;
            ' otherwise this call's lines are added.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

    End Function

    '基FD024F1続14
    Public Function 基FD024F1続14(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Builds the row-code 26 line from four columns of 様式24HF012N and four of 様式24HF013N for
        ' the same year, prefecture and insurer.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim pOUT As String = ""
        Dim existFlg As Boolean = False

        '基件データ1段目
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H023I As tb1_H023I"
        SQL &= ",tb1.H024I As tb1_H024I"
        SQL &= ",tb1.H025I As tb1_H025I"
        SQL &= ",tb1.H026I As tb1_H026I"
        SQL &= ",tb2.H037I As tb2_H037I"
        SQL &= ",tb2.H038I As tb2_H038I"
        SQL &= ",tb2.H039I As tb2_H039I"
        SQL &= ",tb2.H040I As tb2_H040I"

        SQL &= " from 様式24HF012N As tb1 "
        ' The inner join needs a row with the same three keys in both tables; a key found in only
        ' one of them produces no line.
        SQL &= " inner join 様式24HF013N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The columns are qualified here because both joined tables have 年度, 都道府県番号 and 保険者番号, so
        ' bare names would be ambiguous.
        SQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024F1続14 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        existFlg = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While (DR.Read)
                    ' The key parts are read from tb1; the join makes them equal to the matching
                    ' tb2 values.
                    Dim p年度 As Date = DR.Item("tb1_年度")
                    Dim w年度 As String = DR.Item("tb1_年度")
                    Dim w都道府県 As String = DR.Item("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号")) '新コード(３桁固定)        'CHK0215変換テーブルを参照しコード番号が新→旧と変換
                    If w保険者 = "0" Then w保険者 = ""  ''.2017.10.04
                    Dim pHCDE_O As String = Val(If(w保険者 <> "", w保険者, DR.Item("tb1_保険者番号"))).ToString("000")

                    pOUT = ""
                    pOUT &= """" '１項目目
                    pOUT &= "4F5"
                    pOUT &= "26"
                    pOUT &= p年度.ToString("yyyy").Substring(2, 2)
                    pOUT &= Val(DR.Item("tb1_都道府県番号")).ToString("00")
                    pOUT &= pHCDE_O
                    pOUT &= """" '１項目目
                    pOUT &= "," & 0  '事務局コード
                    pOUT &= "," & 0  '一意の番号
                    pOUT &= "," & 0  '公表レベル

                    pOUT &= "," & DR.Item("tb1_H023I")
                    pOUT &= "," & DR.Item("tb1_H024I")
                    pOUT &= "," & DR.Item("tb1_H025I")
                    pOUT &= "," & DR.Item("tb1_H026I")

                    ' The four tb2 values follow the four tb1 values, giving eleven fields: the
                    ' key, three zeros and eight values.
                    pOUT &= "," & DR.Item("tb2_H037I")
                    pOUT &= "," & DR.Item("tb2_H038I")
                    pOUT &= "," & DR.Item("tb2_H039I")
                    pOUT &= "," & DR.Item("tb2_H040I")

                    sw.WriteLine(CNM_CUT(pOUT))
                    OUTCNT += 1

                End While
            End If

            sw.Close()
            existFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F1続14 " & ex.Message, ex)
        Finally
            If existFlg = True Then
                sw.Close()
            End If
            ' The same empty-file rule applies: a path left at zero bytes is deleted, and
            ' otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

    End Function

    '基FD024F1続15
    Public Function 基FD024F1続15(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Builds the row-code 27 line from columns H093I to H096I of 様式24HF013N, the same table
        ' the first function reads with numbered column sets.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim pOUT As String = ""
        Dim existFlg As Boolean = False

        '基件データ1段目
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H093I As tb1_H093I"
        SQL &= ",tb1.H094I As tb1_H094I"
        SQL &= ",tb1.H095I As tb1_H095I"
        SQL &= ",tb1.H096I As tb1_H096I"

        SQL &= " from 様式24HF013N As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F1続15 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        existFlg = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While (DR.Read)
                    Dim p年度 As Date = DR.Item("tb1_年度")
                    Dim w年度 As String = DR.Item("tb1_年度")
                    Dim w都道府県 As String = DR.Item("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号")) '新コード(３桁固定)        'CHK0215変換テーブルを参照しコード番号が新→旧と変換
                    If w保険者 = "0" Then w保険者 = ""  ''.2017.10.04
                    Dim pHCDE_O As String = Val(If(w保険者 <> "", w保険者, DR.Item("tb1_保険者番号"))).ToString("000")

                    pOUT = ""
                    pOUT &= """" '１項目目
                    pOUT &= "4F5"
                    ' Row code 27 sits between the "4F5" prefix and the two-digit year, so 2019,
                    ' prefecture 13 and insurer 7 give "4F5271913007".
                    pOUT &= "27"
                    pOUT &= p年度.ToString("yyyy").Substring(2, 2)
                    pOUT &= Val(DR.Item("tb1_都道府県番号")).ToString("00")
                    pOUT &= pHCDE_O
                    pOUT &= """" '１項目目
                    pOUT &= "," & 0  '事務局コード
                    pOUT &= "," & 0  '一意の番号
                    pOUT &= "," & 0  '公表レベル

                    ' Four values follow the three zeros, giving the same eight-field shape as the
                    ' first function.
                    pOUT &= "," & DR.Item("tb1_H093I")
                    pOUT &= "," & DR.Item("tb1_H094I")
                    pOUT &= "," & DR.Item("tb1_H095I")
                    pOUT &= "," & DR.Item("tb1_H096I")

                    sw.WriteLine(CNM_CUT(pOUT))
                    OUTCNT += 1

                End While
            End If

            sw.Close()
            existFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F1続15 " & ex.Message, ex)
        Finally
            If existFlg = True Then
                sw.Close()
            End If
            ' This runs whether the query succeeded or not, so a failure on a new file still
            ' removes the empty file.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

    End Function

    '基FD024F1続16
    Public Function 基FD024F1続16(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Builds the row-code 28 line from the eight columns H053I to H060I of 様式24HF012N, the
        ' same table that supplies the tb1 side of the join above.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim pOUT As String = ""
        Dim existFlg As Boolean = False

        '基件データ1段目
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H053I As tb1_H053I"
        SQL &= ",tb1.H054I As tb1_H054I"
        SQL &= ",tb1.H055I As tb1_H055I"
        SQL &= ",tb1.H056I As tb1_H056I"
        SQL &= ",tb1.H057I As tb1_H057I"
        SQL &= ",tb1.H058I As tb1_H058I"
        SQL &= ",tb1.H059I As tb1_H059I"
        SQL &= ",tb1.H060I As tb1_H060I"

        SQL &= " from 様式24HF012N As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F1続16 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        existFlg = True
        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then
                While (DR.Read)
                    Dim p年度 As Date = DR.Item("tb1_年度")
                    Dim w年度 As String = DR.Item("tb1_年度")
                    Dim w都道府県 As String = DR.Item("tb1_都道府県番号")
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号")) '新コード(３桁固定)        'CHK0215変換テーブルを参照しコード番号が新→旧と変換
                    If w保険者 = "0" Then w保険者 = ""  ''.2017.10.04
                    Dim pHCDE_O As String = Val(If(w保険者 <> "", w保険者, DR.Item("tb1_保険者番号"))).ToString("000")

                    pOUT = ""
                    pOUT &= """" '１項目目
                    pOUT &= "4F5"
                    ' Row code 28 is the last in the 25 to 28 sequence used by these fixed-code
                    ' functions.
                    pOUT &= "28"
                    pOUT &= p年度.ToString("yyyy").Substring(2, 2)
                    pOUT &= Val(DR.Item("tb1_都道府県番号")).ToString("00")
                    pOUT &= pHCDE_O
                    pOUT &= """" '１項目目
                    pOUT &= "," & 0  '事務局コード
                    pOUT &= "," & 0  '一意の番号
                    pOUT &= "," & 0  '公表レベル

                    ' Eight values follow the three zeros, so these lines have twelve fields.
                    pOUT &= "," & DR.Item("tb1_H053I")
                    pOUT &= "," & DR.Item("tb1_H054I")
                    pOUT &= "," & DR.Item("tb1_H055I")
                    pOUT &= "," & DR.Item("tb1_H056I")
                    pOUT &= "," & DR.Item("tb1_H057I")
                    pOUT &= "," & DR.Item("tb1_H058I")
                    pOUT &= "," & DR.Item("tb1_H059I")
                    pOUT &= "," & DR.Item("tb1_H060I")

                    sw.WriteLine(CNM_CUT(pOUT))
                    OUTCNT += 1

                End While
            End If

            sw.Close()
            existFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("基FD024F1続16 " & ex.Message, ex)
        Finally
            If existFlg = True Then
                sw.Close()
            End If
            ' OUTCNT is 0 here either when no row matched or when the query failed; in both cases
            ' the file is removed only if it has no bytes at all.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()

        End Try

    End Function

End Class
