' Exports rows from two per-insurer tables to Shift_JIS CSV files and keeps those tables in step
' with the CONTL grid. Both export functions follow one flow: query one year, prefecture and
' insurer, build a quoted record key, append one line per row, and add the shared OUTCNT line
' count to CHKCNT. The four maintenance functions walk CONTL entries until the first empty one.
' Where field 106 is 1, they delete rows when a table flag is 0 and insert key-only rows when it
' is 1; the flag is field 31 for 様式23HF042 and field 35 for 様式23HF042N. Numeric keys pass through
' SqlNumber_154 before they are spliced into SQL, and year text has its quotes doubled.
Option Strict Off
Imports System.Data.Odbc
Imports System.IO
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends the H091I..H100I columns of 様式23HF04 for one year, prefecture and insurer to pPATH.
    ''' Each line starts with a key such as "3F4092301012" for year 2023, prefecture 1 and insurer
    ''' 12. On success it returns True, and any failure comes back as an exception whose message is
    ''' prefixed with the function name.
    ''' </summary>
    Public Function 基FD023F403(
                     ByVal pPATH As String,
                     ByVal pﾈﾝﾄﾞ As String,
                     ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                     ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                     ) As Boolean

        Dim rrＭ As OdbcDataReader = Nothing
        Dim strSQLw As String = ""
        Dim strCSV As String = ""
        Dim wCSVhead As Boolean = False

        Dim 保険者番号 As String

        strSQLw = "select "
        strSQLw &= " tb1.年度 As tb1_年度"
        strSQLw &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLw &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQLw &= ",tb1.H091I As tb1_H091I"
        strSQLw &= ",tb1.H092I As tb1_H092I"
        strSQLw &= ",tb1.H093I As tb1_H093I"
        strSQLw &= ",tb1.H094I As tb1_H094I"
        strSQLw &= ",tb1.H095I As tb1_H095I"
        strSQLw &= ",tb1.H096I As tb1_H096I"
        strSQLw &= ",tb1.H097I As tb1_H097I"
        strSQLw &= ",tb1.H098I As tb1_H098I"
        strSQLw &= ",tb1.H099I As tb1_H099I"
        strSQLw &= ",tb1.H100I As tb1_H100I"

        strSQLw &= " from 様式23HF04 As tb1 "
        ' This runs outside the Try, before the file is opened, so a non-numeric prefecture or
        ' insurer argument throws FormatException from SqlNumber_154 without the name prefix and
        ' without touching pPATH.
        strSQLw &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "' " &
            "  and   tb1.都道府県番号=" & SqlNumber_154(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & SqlNumber_154(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQLw &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F403 = False
        ' Code page 932 is Shift_JIS. The writer opens in append mode, so calls that use the same
        ' path build up lines in one file, and a missing file is created.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)

        ' wCSVhead stays True until the normal Close has run. If an exception leaves the loop,
        ' Finally closes the writer instead, which flushes the lines already written.
        wCSVhead = True
        Try
            ' OUTCNT is shared state, so it is reset here and the Finally block sees only this
            ' call's line count.
            OUTCNT = 0
            '読込
            rrＭ = DBC.ExecuteSql2(strSQLw)
            If rrＭ.HasRows = True Then
                While rrＭ.Read()
                    ' The year column must convert to a date, and only the last two digits of its
                    ' year go into the key: 2023 gives "23".
                    Dim w0年度 As DateTime = CDate(rrＭ("tb1_年度"))
                    Dim w2都道府県番号 As String = CStr(rrＭ("tb1_年度"))
                    Dim w3都道府県番号 As String = CStr(rrＭ("tb1_都道府県番号"))

                    ' The insurer part of the key prefers the OLDHCD value from 保険者マスタ. A result
                    ' of "0" counts as no old code, and the row's own 保険者番号 is used instead. Val
                    ' plus "000" formatting turns 12 into "012", and a four-digit code stays four
                    ' digits.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrＭ("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    保険者番号 = Val(If(wOLDHCD <> "", wOLDHCD, rrＭ("tb1_保険者番号"))).ToString("000")

                    strCSV = ""
                    strCSV &= """3F409" &
                       w0年度.ToString("yyyy").Substring(2, 2) &
                        Val(rrＭ("tb1_都道府県番号")).ToString("00") &
                        保険者番号 &
                        """"
                    ' The second field is always the constant 0, and the ten values follow in
                    ' column order.
                    strCSV &= "," & 0
                    strCSV &= "," & rrＭ("tb1_H091I")
                    strCSV &= "," & rrＭ("tb1_H092I")
                    strCSV &= "," & rrＭ("tb1_H093I")
                    strCSV &= "," & rrＭ("tb1_H094I")
                    strCSV &= "," & rrＭ("tb1_H095I")
                    strCSV &= "," & rrＭ("tb1_H096I")
                    strCSV &= "," & rrＭ("tb1_H097I")
                    strCSV &= "," & rrＭ("tb1_H098I")
                    strCSV &= "," & rrＭ("tb1_H099I")
                    strCSV &= "," & rrＭ("tb1_H100I")

                    sw.WriteLine(CNM_CUT(strCSV))
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            wCSVhead = False
        Catch ex As Exception
            ' The original exception is kept as the inner exception. The initial False result is
            ' never returned, because the function either throws or sets True.
            Throw New Exception("基FD023F403 " & ex.Message, ex)
        Finally
            If wCSVhead = True Then
                sw.Close()
            End If
            ' A call that wrote no rows deletes the file at pPATH only when it is still empty, so
            ' lines appended earlier are kept.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT builds up across calls and also receives a partial count while an
                ' exception is propagating.
                CHKCNT += OUTCNT
            End If
            If rrＭ IsNot Nothing Then
                rrＭ.Dispose()
            End If
        End Try
        基FD023F403 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD023F403, but it reads H131I..H140I from 様式23HF042 and keys its lines with
    ''' "3F410".
    ''' </summary>
    Public Function 基FD023F404(
                     ByVal pPATH As String,
                     ByVal pﾈﾝﾄﾞ As String,
                     ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                     ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                     ) As Boolean

        Dim rrＭ As OdbcDataReader = Nothing
        Dim strSQLw As String = ""
        Dim strCSV As String = ""
        Dim wCSVhead As Boolean = False

        Dim 保険者番号 As String

        strSQLw = "select "
        strSQLw &= " tb1.年度 As tb1_年度"
        strSQLw &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLw &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQLw &= ",tb1.H131I As tb1_H131I"
        strSQLw &= ",tb1.H132I As tb1_H132I"
        strSQLw &= ",tb1.H133I As tb1_H133I"
        strSQLw &= ",tb1.H134I As tb1_H134I"
        strSQLw &= ",tb1.H135I As tb1_H135I"
        strSQLw &= ",tb1.H136I As tb1_H136I"
        strSQLw &= ",tb1.H137I As tb1_H137I"
        strSQLw &= ",tb1.H138I As tb1_H138I"
        strSQLw &= ",tb1.H139I As tb1_H139I"
        strSQLw &= ",tb1.H140I As tb1_H140I"

        strSQLw &= " from 様式23HF042 As tb1 "
        strSQLw &= "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "' " &
            "  and   tb1.都道府県番号=" & SqlNumber_154(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & SqlNumber_154(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQLw &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F404 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)

        wCSVhead = True
        Try
            OUTCNT = 0
            '読込
            rrＭ = DBC.ExecuteSql2(strSQLw)
            If rrＭ.HasRows = True Then
                While rrＭ.Read()
                    Dim w0年度 As DateTime = CDate(rrＭ("tb1_年度"))
                    Dim w2都道府県番号 As String = CStr(rrＭ("tb1_年度"))
                    Dim w3都道府県番号 As String = CStr(rrＭ("tb1_都道府県番号"))

                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrＭ("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    保険者番号 = Val(If(wOLDHCD <> "", wOLDHCD, rrＭ("tb1_保険者番号"))).ToString("000")

                    strCSV = ""
                    strCSV &= """3F410" &
                       w0年度.ToString("yyyy").Substring(2, 2) &
                        Val(rrＭ("tb1_都道府県番号")).ToString("00") &
                        保険者番号 &
                        """"
                    strCSV &= "," & 0                       'データ区分
                    strCSV &= "," & rrＭ("tb1_H131I")
                    strCSV &= "," & rrＭ("tb1_H132I")
                    strCSV &= "," & rrＭ("tb1_H133I")
                    strCSV &= "," & rrＭ("tb1_H134I")
                    strCSV &= "," & rrＭ("tb1_H135I")
                    strCSV &= "," & rrＭ("tb1_H136I")
                    strCSV &= "," & rrＭ("tb1_H137I")
                    strCSV &= "," & rrＭ("tb1_H138I")
                    strCSV &= "," & rrＭ("tb1_H139I")
                    strCSV &= "," & rrＭ("tb1_H140I")

                    sw.WriteLine(CNM_CUT(strCSV))
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            wCSVhead = False
        Catch ex As Exception
            Throw New Exception("基FD023F404 " & ex.Message, ex)
        Finally
            If wCSVhead = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rrＭ IsNot Nothing Then
                rrＭ.Dispose()
            End If
        End Try
        基FD023F404 = True
    End Function

    ''' <summary>
    ''' 23HF042実績データ CONTL空削除（１レコード軽減）
    ''' </summary>
    Public Function 基FD023F42削() As Boolean
        基FD023F42削 = False

        Try
            Dim strSQL1 As String = ""

            ' The second dimension of CONTL indexes entries and the first indexes fields. The scan
            ' stops at the first entry whose field 0 is empty, so entries after such a gap are
            ' never visited.
            For i1 = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i1) = "" Then Exit For

                'データ空で削除対象
                If CONTL(106, i1) = 1 And CONTL(31, i1) = 0 Then
                    ' Field 1 must begin with eight digits in year, month, day order, and shorter
                    ' text throws from Substring. "20230401" becomes "2023/04/01" and is parsed,
                    ' then CStr renders it in the current culture's date format, so the literal in
                    ' the WHERE clause follows that culture.
                    Dim w_年度 As String = CONTL(2 - 1, i1) : w_年度 = CStr(DateTime.Parse(w_年度.Substring(0, 4) & "/" & w_年度.Substring(4, 2) & "/" & w_年度.Substring(6, 2)))

                    strSQL1 = ""
                    strSQL1 &= "DELETE FROM 様式23HF042"
                    strSQL1 &= " WHERE "
                    strSQL1 &= "年度 = '" & w_年度 & "'"
                    strSQL1 &= " AND 都道府県番号 = " & SqlNumber_154(CONTL(3 - 1, i1))
                    strSQL1 &= " AND 保険者番号 = " & SqlNumber_154(CONTL(4 - 1, i1))

                    ' Each matching entry sends its own DELETE. Option Strict Off is what lets the
                    ' cells above compare directly with 1 and 0.
                    DBC.ExecuteSql5(strSQL1)
                End If
            Next

            基FD023F42削 = True
        Catch ex As Exception
            Throw New Exception("基FD023F42削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' 23HF042実績データ
    ''' </summary>
    Public Function 基FD023F42前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F42前 = False
        Try
            Dim strSQL1 As String = ""

            For i1 = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i1) = "" Then Exit For

                ' And does not short-circuit, so Exist is called and field 3 must parse as a
                ' decimal for every filled entry, even one from another prefecture. The prefecture
                ' check compares field 2 with the argument padded to two digits, so "1" becomes
                ' "01".
                If CONTL(3 - 1, i1) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i1)), "様式23HF042", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & SqlNumber_154(CONTL(3 - 1, i1))) = True _
                  And CONTL(106, i1) = 1 And CONTL(31, i1) = 1 Then

                    strSQL1 = ""
                    ' The year comes from gﾈﾝﾄﾞ, not from field 1 as in the delete, and only the
                    ' three key columns are given values.
                    strSQL1 &= "Insert Into 様式23HF042"
                    strSQL1 &= "  ("
                    strSQL1 &= "年度"
                    strSQL1 &= ",都道府県番号"
                    strSQL1 &= ",保険者番号"
                    strSQL1 &= ") Values  ("
                    ' A blank year inserts NULL; any other year is quoted with its single quotes
                    ' doubled.
                    strSQL1 &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    strSQL1 &= "," & SqlNumber_154(CONTL(3 - 1, i1))
                    strSQL1 &= "," & SqlNumber_154(CONTL(4 - 1, i1))
                    strSQL1 &= ")"

                    DBC.ExecuteSql5(strSQL1)
                End If
            Next

            基FD023F42前 = True
        Catch ex As Exception
            Throw New Exception("基FD023F42前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' 23HF042N実績データ CONTL空削除（１レコード軽減）
    ''' </summary>
    Public Function 基FD023F42続削() As Boolean
        基FD023F42続削 = False

        Try
            Dim strSQL1 As String = ""

            ' Mirrors 基FD023F42削 against 様式23HF042N, with field 35 instead of 31 as the empty-data
            ' flag.
            For i1 = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i1) = "" Then Exit For

                'データ空で削除対象
                If CONTL(106, i1) = 1 And CONTL(35, i1) = 0 Then
                    Dim w_年度 As String = CONTL(2 - 1, i1) : w_年度 = CStr(DateTime.Parse(w_年度.Substring(0, 4) & "/" & w_年度.Substring(4, 2) & "/" & w_年度.Substring(6, 2)))

                    strSQL1 = ""
                    strSQL1 &= "DELETE FROM 様式23HF042N"
                    strSQL1 &= " WHERE "
                    strSQL1 &= "年度 = '" & w_年度 & "'"
                    strSQL1 &= " AND 都道府県番号 = " & SqlNumber_154(CONTL(3 - 1, i1))
                    strSQL1 &= " AND 保険者番号 = " & SqlNumber_154(CONTL(4 - 1, i1))

                    DBC.ExecuteSql5(strSQL1)
                End If
            Next

            基FD023F42続削 = True
        Catch ex As Exception
            Throw New Exception("基FD023F42続削 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' 23HF042N実績データ
    ''' </summary>
    Public Function 基FD023F42続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        基FD023F42続前 = False
        Try
            Dim strSQL1 As String = ""

            ' Mirrors 基FD023F42前 for 様式23HF042N, inserting only where field 35 is 1. The same
            ' non-short-circuit evaluation of Exist and Decimal.Parse applies.
            For i1 = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i1) = "" Then Exit For

                If CONTL(3 - 1, i1) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i1)), "様式23HF042N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ.Replace("'", "''") & "' AND 都道府県番号 = " & SqlNumber_154(CONTL(3 - 1, i1))) = True _
                  And CONTL(106, i1) = 1 And CONTL(35, i1) = 1 Then

                    strSQL1 = ""
                    strSQL1 &= "Insert Into 様式23HF042N"
                    strSQL1 &= "  ("
                    strSQL1 &= "年度"
                    strSQL1 &= ",都道府県番号"
                    strSQL1 &= ",保険者番号"
                    strSQL1 &= ") Values  ("
                    strSQL1 &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ.Replace("'", "''") & "'")
                    strSQL1 &= "," & SqlNumber_154(CONTL(3 - 1, i1))
                    strSQL1 &= "," & SqlNumber_154(CONTL(4 - 1, i1))
                    strSQL1 &= ")"

                    DBC.ExecuteSql5(strSQL1)
                End If
            Next

            基FD023F42続前 = True
        Catch ex As Exception
            Throw New Exception("基FD023F42続前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Parses with NumberStyles.Number under the invariant culture and writes the decimal back the
    ''' same way, so " 01" gives "1" and "1,234.50" gives "1234.50". Any text that is not a number
    ''' throws FormatException, so only number text reaches the SQL.
    ''' </summary>
    Private Shared Function SqlNumber_154(ByVal value As String) As String
        Return Decimal.Parse(value, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
