' Each of the four functions appends comma-separated records for one year, prefecture and insurer
' to a Shift-JIS text file at pPATH. The records come from 様式24HF013, 様式24HF012 or an inner join
' of both. Each record starts with a quoted key: a fixed prefix, a two-digit year, a two-digit
' prefecture number and a three-digit insurer number, remapped through 保険者マスタ when it holds an old
' code. Three literal zeros follow, then the selected H-columns. The class-level counter OUTCNT is
' reset on each call and counts written lines; Finally either adds it to CHKCNT or deletes an
' empty file, and errors are rethrown with the function name prefixed.
Imports System.IO
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line for each 様式24HF013 row that matches the year, prefecture and insurer,
    ''' carrying columns H093I to H096I. It returns True whenever no exception escapes.
    ''' </summary>
    Public Function 基FD024F115(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wRtn As Boolean = False
        Dim wREADERc As OdbcDataReader = Nothing
        Dim wSQLSTR As String = ""
        Dim wDATAREC As String = ""
        Dim FC As Boolean = False

        '出力ファイル作成
        wSQLSTR = "select "
        wSQLSTR &= " tb1.年度 As tb1_年度"
        wSQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQLSTR &= ",tb1.H093I As tb1_H093I"
        wSQLSTR &= ",tb1.H094I As tb1_H094I"
        wSQLSTR &= ",tb1.H095I As tb1_H095I"
        wSQLSTR &= ",tb1.H096I As tb1_H096I"
        wSQLSTR &= " from 様式24HF013 As tb1 "
        ' The year is compared as quoted text with single quotes doubled. Prefecture and insurer
        ' go through Val, so "13" and "013" both match 13, and text without leading digits becomes
        ' 0.
        wSQLSTR &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        wRtn = False

        ' Code page 932 is Shift-JIS, so any Japanese text in the values is written in that
        ' encoding.
        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' True opens the file in append mode, so lines go after whatever pPATH already holds, and
        ' a missing file is created. The writer is built before Try, so a failure here is not
        ' wrapped with the function name and does not reach the Finally block.
        Dim wFILE As New System.IO.StreamWriter(pPATH, True, SJIS)
        ' FC marks the writer as open. It is cleared only after the normal Close, so Finally
        ' closes the writer only on the error path.
        FC = True
        Try
            ' OUTCNT is class-level state shared by the export functions. Resetting it here keeps
            ' Finally from judging the file or adding to CHKCNT with a count left by an earlier
            ' call.
            OUTCNT = 0
            wREADERc = DBC.ExecuteSql2(wSQLSTR)
            If wREADERc.HasRows = True Then
                Do While wREADERc.Read = True

                    ' The year value is converted to Date only to format the key. A value that
                    ' cannot convert throws, which ends the export and keeps the lines already
                    ' written.
                    Dim w年度 As Date = wREADERc.Item("tb1_年度")
                    Dim w年度s As String = wREADERc.Item("tb1_年度")
                    Dim w都道府県番号s As String = wREADERc.Item("tb1_都道府県番号")

                    ' Looks up OLDHCD in 保険者マスタ for this insurer. A result of "0" is treated as no
                    ' result, and the table's own insurer number is used instead.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wREADERc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    ' Val then ToString("000") pads the number to three digits, so 5 becomes
                    ' "005". Numbers of four or more digits print in full and are not cut.
                    Dim w保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, wREADERc.Item("tb1_保険者番号")))).ToString("000")

                    wDATAREC = ""
                    ' Example: year 2023, prefecture 1 and insurer 45 give "4F127" & "23" & "01" &
                    ' "045". The result is written inside double quotes as "4F1272301045".
                    wDATAREC &= """4F127" & w年度.ToString("yyyy").Substring(2, 2) & Val(wREADERc.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Three literal zero fields follow the key, ahead of the table columns.
                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    ' Fields are appended in the same order as the select list. Changing the
                    ' column set means editing both the query and these lines.
                    wDATAREC &= "," & wREADERc.Item("tb1_H093I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H094I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H095I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H096I")

                    ' Each line passes through CNM_CUT before it is written. OUTCNT is incremented
                    ' only after WriteLine returns.
                    wFILE.WriteLine(CNM_CUT(wDATAREC))
                    OUTCNT += 1
                Loop

            Else
            End If

            ' The normal Close flushes buffered text. Clearing FC afterwards stops Finally from
            ' closing the writer a second time.
            wFILE.Close()
            FC = False

        Catch ex As Exception
            ' Rethrows with the function name before the message and keeps the original as the
            ' inner exception, so the caller can tell which export failed.
            Throw New Exception(("基FD024F115 " & ex.Message), ex)
        Finally
            If FC = True Then
                wFILE.Close()
            End If
            ' Runs even when an exception is being rethrown. A call that wrote nothing deletes
            ' pPATH only while it is empty, so content it held before this call is kept. A call
            ' that failed partway still adds its partial count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, on both success and failure, after the file has been
            ' handled.
            If wREADERc IsNot Nothing Then wREADERc.Dispose()
        End Try
        ' Reached only when nothing was thrown, so this method reports failure solely by
        ' exception.
        Return True
    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD024F115 but reads 様式24HF012 columns H053I to H060I with the
    ''' 4F128 prefix. That gives eleven fields after the key: three zeros and eight columns.
    ''' </summary>
    Public Function 基FD024F116(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wRtn As Boolean = False
        Dim wREADERc As OdbcDataReader = Nothing
        Dim wSQLSTR As String = ""
        Dim wDATAREC As String = ""
        Dim FC As Boolean = False

        '出力ファイル作成
        wSQLSTR = "select "
        wSQLSTR &= " tb1.年度 As tb1_年度"
        wSQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQLSTR &= ",tb1.H053I As tb1_H053I"
        wSQLSTR &= ",tb1.H054I As tb1_H054I"
        wSQLSTR &= ",tb1.H055I As tb1_H055I"
        wSQLSTR &= ",tb1.H056I As tb1_H056I"
        wSQLSTR &= ",tb1.H057I As tb1_H057I"
        wSQLSTR &= ",tb1.H058I As tb1_H058I"
        wSQLSTR &= ",tb1.H059I As tb1_H059I"
        wSQLSTR &= ",tb1.H060I As tb1_H060I"
        wSQLSTR &= " from 様式24HF012 As tb1 "
        wSQLSTR &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        wRtn = False

        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFILE As New System.IO.StreamWriter(pPATH, True, SJIS)
        FC = True
        Try
            OUTCNT = 0
            wREADERc = DBC.ExecuteSql2(wSQLSTR)
            If wREADERc.HasRows = True Then
                Do While wREADERc.Read = True

                    Dim w年度 As Date = wREADERc.Item("tb1_年度")
                    Dim w年度s As String = wREADERc.Item("tb1_年度")
                    Dim w都道府県番号s As String = wREADERc.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wREADERc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, wREADERc.Item("tb1_保険者番号")))).ToString("000")

                    wDATAREC = ""
                    ' Same key layout as 基FD024F115; only the prefix differs.
                    wDATAREC &= """4F128" & w年度.ToString("yyyy").Substring(2, 2) & Val(wREADERc.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & wREADERc.Item("tb1_H053I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H054I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H055I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H056I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H057I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H058I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H059I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H060I")

                    wFILE.WriteLine(CNM_CUT(wDATAREC))
                    OUTCNT += 1
                Loop

            Else
            End If

            wFILE.Close()
            FC = False

        Catch ex As Exception
            Throw New Exception(("基FD024F116 " & ex.Message), ex)
        Finally
            If FC = True Then
                wFILE.Close()
            End If
            ' Same rule as in 基FD024F115: the file is deleted only if it is empty and this call
            ' wrote nothing. Otherwise OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wREADERc IsNot Nothing Then wREADERc.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Joins 様式24HF012 columns H063I to H066I with 様式24HF013 columns H077I to H080I on year,
    ''' prefecture and insurer, and writes them under the 4F129 prefix.
    ''' </summary>
    Public Function 基FD024F117(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wRtn As Boolean = False
        Dim wREADERc As OdbcDataReader = Nothing
        Dim wSQLSTR As String = ""
        Dim wDATAREC As String = ""
        Dim FC As Boolean = False

        '出力ファイル作成
        wSQLSTR = "select "
        wSQLSTR &= " tb1.年度 As tb1_年度"
        wSQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQLSTR &= ",tb1.H063I As tb1_H063I"
        wSQLSTR &= ",tb1.H064I As tb1_H064I"
        wSQLSTR &= ",tb1.H065I As tb1_H065I"
        wSQLSTR &= ",tb1.H066I As tb1_H066I"
        wSQLSTR &= ",tb2.H077I As tb2_H077I"
        wSQLSTR &= ",tb2.H078I As tb2_H078I"
        wSQLSTR &= ",tb2.H079I As tb2_H079I"
        wSQLSTR &= ",tb2.H080I As tb2_H080I"
        wSQLSTR &= " from 様式24HF012 As tb1 "
        ' Inner join: a record is written only when both tables hold a row with the same year,
        ' prefecture and insurer. If either is missing, nothing is written and an empty file
        ' is deleted.
        wSQLSTR &= " inner join 様式24HF013 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        wSQLSTR &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The columns are qualified with tb1 because both joined tables have 年度, 都道府県番号 and 保険者番号,
        ' so bare names would be ambiguous.
        wSQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        wRtn = False

        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFILE As New System.IO.StreamWriter(pPATH, True, SJIS)
        FC = True
        Try
            OUTCNT = 0
            wREADERc = DBC.ExecuteSql2(wSQLSTR)
            If wREADERc.HasRows = True Then
                Do While wREADERc.Read = True

                    Dim w年度 As Date = wREADERc.Item("tb1_年度")
                    Dim w年度s As String = wREADERc.Item("tb1_年度")
                    Dim w都道府県番号s As String = wREADERc.Item("tb1_都道府県番号")

                    ' The lookup and the key use tb1's insurer number; the join condition makes it
                    ' equal to tb2's.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wREADERc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, wREADERc.Item("tb1_保険者番号")))).ToString("000")

                    wDATAREC = ""
                    wDATAREC &= """4F129" & w年度.ToString("yyyy").Substring(2, 2) & Val(wREADERc.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & wREADERc.Item("tb1_H063I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H064I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H065I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H066I")

                    ' The four tb2 fields follow the four tb1 fields, giving eleven fields after
                    ' the key.
                    wDATAREC &= "," & wREADERc.Item("tb2_H077I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H078I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H079I")

                    wDATAREC &= "," & wREADERc.Item("tb2_H080I")

                    wFILE.WriteLine(CNM_CUT(wDATAREC))
                    OUTCNT += 1
                Loop

            Else
            End If

            wFILE.Close()
            FC = False

        Catch ex As Exception
            Throw New Exception(("基FD024F117 " & ex.Message), ex)
        Finally
            If FC = True Then
                wFILE.Close()
            End If
            ' The delete-or-count step works as in 基FD024F115. When the join matches nothing,
            ' OUTCNT stays 0 and a newly created empty file is removed.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wREADERc IsNot Nothing Then wREADERc.Dispose()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Same single-table flow as 基FD024F115 on 様式24HF013, but with columns H113I to H116I and the
    ''' 4F130 prefix.
    ''' </summary>
    Public Function 基FD024F118(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim wRtn As Boolean = False
        Dim wREADERc As OdbcDataReader = Nothing
        Dim wSQLSTR As String = ""
        Dim wDATAREC As String = ""
        Dim FC As Boolean = False

        '出力ファイル作成
        wSQLSTR = "select "
        wSQLSTR &= " tb1.年度 As tb1_年度"
        wSQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQLSTR &= ",tb1.H113I As tb1_H113I"
        wSQLSTR &= ",tb1.H114I As tb1_H114I"
        wSQLSTR &= ",tb1.H115I As tb1_H115I"
        wSQLSTR &= ",tb1.H116I As tb1_H116I"
        wSQLSTR &= " from 様式24HF013 As tb1 "
        wSQLSTR &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQLSTR &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        wRtn = False

        Dim SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFILE As New System.IO.StreamWriter(pPATH, True, SJIS)
        FC = True
        Try
            OUTCNT = 0
            wREADERc = DBC.ExecuteSql2(wSQLSTR)
            If wREADERc.HasRows = True Then
                Do While wREADERc.Read = True

                    Dim w年度 As Date = wREADERc.Item("tb1_年度")
                    Dim w年度s As String = wREADERc.Item("tb1_年度")
                    Dim w都道府県番号s As String = wREADERc.Item("tb1_都道府県番号")

                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & wREADERc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, wREADERc.Item("tb1_保険者番号")))).ToString("000")

                    wDATAREC = ""
                    ' The key is built as in the other functions: prefix, two-digit year,
                    ' two-digit prefecture, three-digit insurer.
                    wDATAREC &= """4F130" & w年度.ToString("yyyy").Substring(2, 2) & Val(wREADERc.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & 0

                    wDATAREC &= "," & wREADERc.Item("tb1_H113I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H114I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H115I")

                    wDATAREC &= "," & wREADERc.Item("tb1_H116I")

                    wFILE.WriteLine(CNM_CUT(wDATAREC))
                    OUTCNT += 1
                Loop

            Else
            End If

            wFILE.Close()
            FC = False

        Catch ex As Exception
            Throw New Exception(("基FD024F118 " & ex.Message), ex)
        Finally
            If FC = True Then
                wFILE.Close()
            End If
            ' Because OUTCNT was reset at the start of this call, CHKCNT gains only the lines this
            ' function wrote, including a partial count after a failure.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If wREADERc IsNot Nothing Then wREADERc.Dispose()
        End Try
        Return True
    End Function
End Class
