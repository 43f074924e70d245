' Exports rows of the 様式22HF12 and 様式22HF13 tables for one year, prefecture number and insurer
' number as CSV lines appended to a Shift_JIS (code page 932) file, and also deletes or inserts
' key-only rows in 様式22HF12, 様式22HF12N and 様式22HF13 for entries of the CONTL array. Each export
' method builds its SELECT, opens the writer, resets the shared counter OUTCNT, writes one line
' per row, and in its Finally either deletes an empty file or adds OUTCNT to CHKCNT. The delete
' and insert methods walk CONTL column by column until a blank entry at index 0 and pick rows by
' flag values in CONTL. SQL goes through DBC, and every numeric value placed in SQL passes through
' ToSqlNumber_106.
Option Explicit On
Imports System.IO
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one CSV line, keyed with record code 2F128, for each 様式22HF12 row matching the given
    ''' year, prefecture number and insurer number. It returns True when it finishes and otherwise
    ''' rethrows with its own name prefixed.
    ''' </summary>
    Public Function 基FD022F116(ByVal pPATH As String,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READDR As Odbc.OdbcDataReader = Nothing
        Dim SQLSRC As String = ""
        Dim CSVREC As String = ""
        Dim appendFlg As Boolean = False
        ' The tb1_ aliases are the names the reader loop below uses to fetch each column, so a
        ' column added here must be read there under the same alias.
        SQLSRC = "select "
        SQLSRC &= " tb1.年度 As tb1_年度"
        SQLSRC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSRC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSRC &= ",tb1.H053I As tb1_H053I"
        SQLSRC &= ",tb1.H054I As tb1_H054I"
        SQLSRC &= ",tb1.H055I As tb1_H055I"
        SQLSRC &= ",tb1.H056I As tb1_H056I"
        SQLSRC &= ",tb1.H057I As tb1_H057I"
        SQLSRC &= ",tb1.H058I As tb1_H058I"
        SQLSRC &= ",tb1.H059I As tb1_H059I"
        SQLSRC &= ",tb1.H060I As tb1_H060I"
        SQLSRC &= " from 様式22HF12 As tb1 "

        ' The year has its apostrophes doubled. The two numbers go through ToSqlNumber_106, which
        ' throws on non-numeric text before the file is opened.
        SQLSRC &= "  where " &
            "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and " &
            "tb1.都道府県番号=" & ToSqlNumber_106(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and " &
            "tb1.保険者番号=" & ToSqlNumber_106(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The WHERE clause already fixes all three key columns, so this ordering only matters if
        ' the table holds more than one row per key.
        SQLSRC &= " ORDER BY " &
            "年度 ASC" & " , " &
            "都道府県番号 ASC" & " , " &
            "保険者番号 ASC" & " "

        基FD022F116 = False
        Dim sWriter As StreamWriter
        ' Code page 932 is the Shift_JIS code page, which the output file is written in.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened in append mode, so lines from earlier calls on the same path are
        ' kept. Because this happens before the Try, a failure to open the file skips the Finally
        ' block and leaves OUTCNT and CHKCNT untouched.
        sWriter = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True
        Try
            ' OUTCNT is shared state. It is reset here so the Finally block sees only the lines
            ' written by this call.
            OUTCNT = 0
            READDR = DBC.ExecuteSql2(SQLSRC)
            ' With no matching rows, the loop is skipped and OUTCNT stays 0, which lets the
            ' Finally block remove an empty file.
            If READDR.HasRows = True Then
                While READDR.Read() = True
                    ' The year column is converted to Date so its four-digit year can be cut into
                    ' the key below. A value that cannot convert to Date throws, and the Catch
                    ' rethrows it.
                    Dim 年度 As Date        '年度
                    年度 = READDR("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String
                    ﾈﾝﾄﾞ = READDR("tb1_年度")
                    Dim 都道府県番号 As String
                    都道府県番号 = READDR("tb1_都道府県番号")
                    Dim pHCD As String
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer number. A non-empty result
                    ' replaces the table's own insurer number in the key.
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    ' An OLDHCD of "0" is treated the same as no value, so the row falls back to
                    ' its own insurer number.
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Val(CStr(If(pHCD <> "", pHCD, READDR("tb1_保険者番号")))).ToString("000")
                    CSVREC = ""
                    ' The quoted key is the record code, the last two digits of the year, a
                    ' two-digit prefecture number and the three-digit insurer number. For example,
                    ' year 2023-04-01, prefecture 1 and insurer "005" give "2F1282301005".
                    CSVREC &= """" & "2F128" & 年度.ToString("yyyy").Substring(2, 2) &
                            Val(READDR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"
                    ' After the key come three constant zero fields, then the value columns in the
                    ' order they were selected.
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & READDR("tb1_H053I")
                    CSVREC &= "," & READDR("tb1_H054I")
                    CSVREC &= "," & READDR("tb1_H055I")
                    CSVREC &= "," & READDR("tb1_H056I")
                    CSVREC &= "," & READDR("tb1_H057I")
                    CSVREC &= "," & READDR("tb1_H058I")
                    CSVREC &= "," & READDR("tb1_H059I")
                    CSVREC &= "," & READDR("tb1_H060I")
                    ' Each assembled record passes through CNM_CUT before it is written, and
                    ' OUTCNT counts the written lines.
                    sWriter.WriteLine(CNM_CUT(CSVREC))
                    OUTCNT += 1
                End While
            End If
            sWriter.Close()
            ' Clearing the flag after a normal Close keeps the Finally block from closing the
            ' writer a second time. The flag stays True only when an exception skipped the Close
            ' above.
            appendFlg = False

        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException.
            Throw New Exception("基FD022F116 " & ex.Message, ex)
        Finally
            ' The Finally block runs on both success and failure, so the writer is always closed
            ' and the counters are updated even when the exception is rethrown.
            If appendFlg = True Then
                sWriter.Close()
            End If
            ' Deletes the file when this call wrote no record and it is empty, keeping anything
            ' appended to pPATH earlier. Otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then    '***** y4.12.2(汎用改善) *****
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If READDR IsNot Nothing Then
                READDR.Dispose()
            End If
        End Try
        ' The False assigned earlier is never returned. Callers see either True or an exception.
        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD022F116 on 様式22HF12, but writes record code 2F129 with only the
    ''' four H063I to H066I value columns after the three zeros.
    ''' </summary>
    Public Function 基FD022F117(ByVal pPATH As String,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READDR As Odbc.OdbcDataReader = Nothing
        Dim SQLSRC As String = ""
        Dim CSVREC As String = ""
        Dim appendFlg As Boolean = False
        SQLSRC = "select "
        SQLSRC &= " tb1.年度 As tb1_年度"
        SQLSRC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSRC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSRC &= ",tb1.H063I As tb1_H063I"
        SQLSRC &= ",tb1.H064I As tb1_H064I"
        SQLSRC &= ",tb1.H065I As tb1_H065I"
        SQLSRC &= ",tb1.H066I As tb1_H066I"
        SQLSRC &= " from 様式22HF12 As tb1 "

        SQLSRC &= "  where " &
            "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and " &
            "tb1.都道府県番号=" & ToSqlNumber_106(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and " &
            "tb1.保険者番号=" & ToSqlNumber_106(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSRC &= " ORDER BY " &
            "年度 ASC" & " , " &
            "都道府県番号 ASC" & " , " &
            "保険者番号 ASC" & " "

        基FD022F117 = False
        Dim sWriter As StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sWriter = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True
        Try
            OUTCNT = 0
            READDR = DBC.ExecuteSql2(SQLSRC)
            If READDR.HasRows = True Then
                While READDR.Read() = True
                    Dim 年度 As Date        '年度
                    年度 = READDR("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String
                    ﾈﾝﾄﾞ = READDR("tb1_年度")
                    Dim 都道府県番号 As String
                    都道府県番号 = READDR("tb1_都道府県番号")
                    Dim pHCD As String
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Val(CStr(If(pHCD <> "", pHCD, READDR("tb1_保険者番号")))).ToString("000")
                    CSVREC = ""
                    ' Record code 2F129 is the only part of the key that differs from 基FD022F116.
                    ' The year, prefecture and insurer parts are built the same way.
                    CSVREC &= """" & "2F129" & 年度.ToString("yyyy").Substring(2, 2) &
                            Val(READDR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & READDR("tb1_H063I")
                    CSVREC &= "," & READDR("tb1_H064I")
                    CSVREC &= "," & READDR("tb1_H065I")
                    CSVREC &= "," & READDR("tb1_H066I")
                    sWriter.WriteLine(CNM_CUT(CSVREC))
                    OUTCNT += 1
                End While
            End If
            sWriter.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD022F117 " & ex.Message, ex)
        Finally
            If appendFlg = True Then
                sWriter.Close()
            End If
            ' As in 基FD022F116, the file is deleted only when this call wrote nothing and the file
            ' is empty. Otherwise the count written by this call is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then    '***** y4.12.2(汎用改善) *****
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If READDR IsNot Nothing Then
                READDR.Dispose()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD022F117 but reads 様式22HF13. It writes record code 2F130 with the
    ''' H113I to H116I columns.
    ''' </summary>
    Public Function 基FD022F118(ByVal pPATH As String,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READDR As Odbc.OdbcDataReader = Nothing
        Dim SQLSRC As String = ""
        Dim CSVREC As String = ""
        Dim appendFlg As Boolean = False
        SQLSRC = "select "
        SQLSRC &= " tb1.年度 As tb1_年度"
        SQLSRC &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSRC &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLSRC &= ",tb1.H113I As tb1_H113I"
        SQLSRC &= ",tb1.H114I As tb1_H114I"
        SQLSRC &= ",tb1.H115I As tb1_H115I"
        SQLSRC &= ",tb1.H116I As tb1_H116I"
        SQLSRC &= " from 様式22HF13 As tb1 "

        SQLSRC &= "  where " &
            "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
            "   and " &
            "tb1.都道府県番号=" & ToSqlNumber_106(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and " &
            "tb1.保険者番号=" & ToSqlNumber_106(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSRC &= " ORDER BY " &
            "年度 ASC" & " , " &
            "都道府県番号 ASC" & " , " &
            "保険者番号 ASC" & " "

        基FD022F118 = False
        Dim sWriter As StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sWriter = New System.IO.StreamWriter(pPATH, True, enc)
        appendFlg = True
        Try
            OUTCNT = 0
            READDR = DBC.ExecuteSql2(SQLSRC)
            If READDR.HasRows = True Then
                While READDR.Read() = True
                    Dim 年度 As Date        '年度
                    年度 = READDR("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String
                    ﾈﾝﾄﾞ = READDR("tb1_年度")
                    Dim 都道府県番号 As String
                    都道府県番号 = READDR("tb1_都道府県番号")
                    Dim pHCD As String
                    pHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & READDR("tb1_保険者番号"))
                    If pHCD = "0" Then
                        pHCD = ""
                    End If
                    Dim ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String
                    ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Val(CStr(If(pHCD <> "", pHCD, READDR("tb1_保険者番号")))).ToString("000")
                    CSVREC = ""
                    ' The key layout matches the other exports. For example, year 2023, prefecture
                    ' 13 and insurer 7 give "2F1302313007".
                    CSVREC &= """" & "2F130" & 年度.ToString("yyyy").Substring(2, 2) &
                            Val(READDR("tb1_都道府県番号")).ToString("00") & ﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & """"
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & 0
                    CSVREC &= "," & READDR("tb1_H113I")
                    CSVREC &= "," & READDR("tb1_H114I")
                    CSVREC &= "," & READDR("tb1_H115I")
                    CSVREC &= "," & READDR("tb1_H116I")
                    sWriter.WriteLine(CNM_CUT(CSVREC))
                    OUTCNT += 1
                End While
            End If
            sWriter.Close()
            appendFlg = False

        Catch ex As Exception
            Throw New Exception("基FD022F118 " & ex.Message, ex)
        Finally
            If appendFlg = True Then
                sWriter.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then    '***** y4.12.2(汎用改善) *****
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If READDR IsNot Nothing Then
                READDR.Dispose()
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deletes the 様式22HF12 row for each CONTL entry whose index 106 equals 1 and index 20 equals
    ''' 0. It returns True after the whole scan, or throws with its name prefixed.
    ''' </summary>
    Public Function 基FD022F12削() As Boolean
        基FD022F12削 = False
        Try
            Dim SQL As String = ""
            For I = 0 To CONTL.GetLength(1) - 1                             'y4.12.2(汎用改善)
                ' An empty index 0 marks the end of the used entries in CONTL. Entries after the
                ' first blank are never read.
                If CONTL(0, I) = "" Then        'ｴﾝﾄﾞ
                    Exit For
                ElseIf CONTL(106, I) = 1 _
                    And CONTL(20, I) = 0 Then
                    Dim gﾈﾝﾄﾞ As String = CONTL(1, I)
                    ' CONTL index 1 must hold at least eight characters in yyyyMMdd form. For
                    ' example, "20230401" becomes "2023/04/01", is parsed to a Date, and is turned
                    ' back into text by VB's Date-to-String conversion. A shorter or invalid value
                    ' throws.
                    Dim ﾈﾝﾄﾞ As String = _
                        Date.Parse(gﾈﾝﾄﾞ.Substring(0, 4) & "/" & gﾈﾝﾄﾞ.Substring(4, 2) & "/" & gﾈﾝﾄﾞ.Substring(6, 2))
                    SQL = ""
                    SQL &= "DELETE FROM 様式22HF12"
                    SQL &= " WHERE "
                    ' The year is quoted without doubling apostrophes, unlike the export queries,
                    ' and relies on the Date round trip above to produce plain date text.
                    SQL &= "年度 = " & "'" & ﾈﾝﾄﾞ & "'"
                    SQL &= " AND 都道府県番号 = " & ToSqlNumber_106(CONTL(2, I))
                    SQL &= " AND 保険者番号 = " & ToSqlNumber_106(CONTL(3, I))
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            基FD022F12削 = True
        Catch ex As Exception
            Throw New Exception("基FD022F12削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a key-only row into 様式22HF12 for each CONTL entry that matches the given prefecture,
    ''' passes the Exist check and has index 106 equal to 1 and index 20 equal to 1. The year
    ''' written is gﾈﾝﾄﾞ as given.
    ''' </summary>
    Public Function 基FD022F12前(ByVal gﾈﾝﾄﾞ As String,
                              ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F12前 = False
        Try
            Dim SQL As String = ""
            For I = 0 To CONTL.GetLength(1) - 1                             'y4.12.2(汎用改善)
                ' The prefecture is matched as two-digit text, so "1" matches an entry holding
                ' "01". Because the tests are joined with And, every operand, including
                ' Decimal.Parse of index 3 and the Exist call, is evaluated for each entry before
                ' the end marker.
                If CONTL(0, I) = "" Then        'ｴﾝﾄﾞ
                    Exit For
                ElseIf CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, I)),
                        "様式22HF12", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") &
                        "' AND 都道府県番号 = " & ToSqlNumber_106(CONTL(2, I))) _
                    And CONTL(106, I) = 1 _
                    And CONTL(20, I) = 1 Then
                    SQL = ""
                    SQL &= "Insert Into 様式22HF12"
                    SQL &= "  ("
                    SQL &= "年度"
                    SQL &= ",都道府県番号"
                    SQL &= ",保険者番号"
                    SQL &= ") Values  ("
                    ' A blank or whitespace-only year is inserted as SQL null. Otherwise it is
                    ' quoted with its apostrophes doubled.
                    SQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQL &= "," & ToSqlNumber_106(CONTL(2, I))
                    SQL &= "," & ToSqlNumber_106(CONTL(3, I))
                    SQL &= ")"
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            基FD022F12前 = True
        Catch ex As Exception
            Throw New Exception("基FD022F12前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as 基FD022F12削 but deletes from 様式22HF12N. It selects entries by index 24
    ''' equal to 0 instead of index 20.
    ''' </summary>
    Public Function 基FD022F12続削() As Boolean
        基FD022F12続削 = False
        Try
            Dim SQL As String = ""
            For I = 0 To CONTL.GetLength(1) - 1                             'y4.12.2(汎用改善)
                If CONTL(0, I) = "" Then        'ｴﾝﾄﾞ
                    Exit For
                ElseIf CONTL(106, I) = 1 _
                    And CONTL(24, I) = 0 Then
                    Dim gﾈﾝﾄﾞ As String = CONTL(1, I)
                    Dim ﾈﾝﾄﾞ As String = _
                        Date.Parse(gﾈﾝﾄﾞ.Substring(0, 4) & "/" & gﾈﾝﾄﾞ.Substring(4, 2) & "/" & gﾈﾝﾄﾞ.Substring(6, 2))
                    SQL = ""
                    SQL &= "DELETE FROM 様式22HF12N"
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & ﾈﾝﾄﾞ & "'"
                    SQL &= " AND 都道府県番号 = " & ToSqlNumber_106(CONTL(2, I))
                    SQL &= " AND 保険者番号 = " & ToSqlNumber_106(CONTL(3, I))
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            基FD022F12続削 = True
        Catch ex As Exception
            Throw New Exception("基FD022F12続削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as 基FD022F12前 but targets 様式22HF12N, both in the Exist check and in the
    ''' insert. It requires index 24 equal to 1 instead of index 20.
    ''' </summary>
    Public Function 基FD022F12続前(ByVal gﾈﾝﾄﾞ As String,
                               ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD022F12続前 = False
        Try
            Dim SQL As String = ""
            For I = 0 To CONTL.GetLength(1) - 1                             'y4.12.2(汎用改善)
                If CONTL(0, I) = "" Then        'ｴﾝﾄﾞ
                    Exit For
                ElseIf CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, I)),
                        "様式22HF12N", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") &
                        "' AND 都道府県番号 = " & ToSqlNumber_106(CONTL(2, I))) _
                    And CONTL(106, I) = 1 _
                    And CONTL(24, I) = 1 Then
                    SQL = ""
                    SQL &= "Insert Into 様式22HF12N"
                    SQL &= "  ("
                    SQL &= "年度"
                    SQL &= ",都道府県番号"
                    SQL &= ",保険者番号"
                    SQL &= ") Values  ("
                    SQL &= If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    SQL &= "," & ToSqlNumber_106(CONTL(2, I))
                    SQL &= "," & ToSqlNumber_106(CONTL(3, I))
                    SQL &= ")"
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            基FD022F12続前 = True
        Catch ex As Exception
            Throw New Exception("基FD022F12続前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as 基FD022F12削, using the same index 106 and index 20 conditions, but
    ''' deletes from 様式22HF13.
    ''' </summary>
    Public Function 基FD022F13削() As Boolean
        基FD022F13削 = False
        Try
            Dim SQL As String = ""
            For I = 0 To CONTL.GetLength(1) - 1                             'y4.12.2(汎用改善)
                If CONTL(0, I) = "" Then        'ｴﾝﾄﾞ
                    Exit For
                ElseIf CONTL(106, I) = 1 _
                    And CONTL(20, I) = 0 Then
                    Dim gﾈﾝﾄﾞ As String = CONTL(1, I)
                    Dim ﾈﾝﾄﾞ As String = _
                        Date.Parse(gﾈﾝﾄﾞ.Substring(0, 4) & "/" & gﾈﾝﾄﾞ.Substring(4, 2) & "/" & gﾈﾝﾄﾞ.Substring(6, 2))
                    SQL = ""
                    SQL &= "DELETE FROM 様式22HF13"
                    SQL &= " WHERE "
                    SQL &= "年度 = " & "'" & ﾈﾝﾄﾞ & "'"
                    SQL &= " AND 都道府県番号 = " & ToSqlNumber_106(CONTL(2, I))
                    SQL &= " AND 保険者番号 = " & ToSqlNumber_106(CONTL(3, I))
                    Dim RET As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
            基FD022F13削 = True
        Catch ex As Exception
            Throw New Exception("基FD022F13削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Turns numeric text into culture-independent SQL literal text. Float style allows surrounding
    ''' whitespace, a sign, a decimal point and an exponent, so "007" becomes "7" and "1E2" becomes
    ''' "100". Non-numeric text, Nothing or an out-of-range value throws.
    ''' </summary>
    Private Function ToSqlNumber_106(ByVal pValue As String) As String
        Return Decimal.Parse(pValue, System.Globalization.NumberStyles.Float,
                             System.Globalization.CultureInfo.InvariantCulture) _
                      .ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
