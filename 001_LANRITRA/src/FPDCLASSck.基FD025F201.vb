' Exports rows of the table 様式24HF2 as Shift_JIS comma-separated lines appended to a file the
' caller names, with one method per record code from 5F201 to 5F206. Each method selects the rows
' for one year, prefecture number and insurer number. It maps the insurer number through 保険者マスタ
' via Refer, then writes a quoted key and six values per row. The methods share two counters of
' the class: OUTCNT, reset at the start of every call, and CHKCNT, which grows across calls, so
' several methods can append to one file in turn while a running total is kept.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Text
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one 5F201 line per matching row, taking all six values from the row's columns A411,
    ''' A412, A413, A014, A015 and A016.
    ''' </summary>
    Public Function 基FD025F201(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        ' The loop below reads the row by these tb1_* aliases, so renaming an alias here needs the
        ' matching change there.
        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A411 As tb1_A411"
        sSql &= ",tb1.A412 As tb1_A412"
        sSql &= ",tb1.A413 As tb1_A413"
        sSql &= ",tb1.A014 As tb1_A014"
        sSql &= ",tb1.A015 As tb1_A015"
        sSql &= ",tb1.A016 As tb1_A016"
        sSql &= " from 様式24HF2 As tb1 "
        ' The year goes in as a quoted text literal with each single quote doubled, so the value
        ' cannot close the literal. Both numbers pass through ToSqlNumericLiteral, which throws on
        ' non-numeric text. Because this runs before the writer is created, a bad number never
        ' creates or touches the output file.
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The WHERE clause already fixes all three keys, so this ordering only settles the order
        ' of rows that share them.
        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F201 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        ' Opens pPATH in append mode, creating it if absent, with code page 932 (Shift_JIS), so
        ' lines from earlier calls are kept. The writer is created outside Try: if this fails, the
        ' Finally block does not run, CHKCNT is untouched and the exception reaches the caller
        ' unwrapped.
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            ' OUTCNT counts only the lines written by this call; the Finally block uses it to
            ' choose between deleting the file and adding to CHKCNT.
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            ' With no rows the loop is skipped, OUTCNT stays 0 and an empty file is deleted below.
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False
                    ' Under Option Strict Off the year column is converted to Date implicitly. A
                    ' value that cannot be read as a date throws here and is rewrapped by the
                    ' Catch below. Only its year is used, in the key.
                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this insurer number. A result of "0" is
                    ' treated like no result, and in both cases the row's own insurer number is
                    ' used instead.
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    ' Val reads the leading number of the text and ToString("000") pads it to
                    ' three digits, e.g. 7 gives "007". An empty value gives "000", and numbers
                    ' above 999 keep all their digits, e.g. 1234 stays "1234".
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    ' The key is "5F201", then the last two digits of the year, the two-digit
                    ' prefecture and the three-digit insurer, all inside double quotes. For
                    ' example, year 2019, prefecture 3 and insurer 7 give "5F2011903007". The six
                    ' values follow unquoted, separated by commas, as the reader returns them.
                    wstr = wstr & """5F201" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    wstr = wstr & "," & drfd025("tb1_A411")
                    wstr = wstr & "," & drfd025("tb1_A412")
                    wstr = wstr & "," & drfd025("tb1_A413")
                    wstr = wstr & "," & drfd025("tb1_A014")
                    wstr = wstr & "," & drfd025("tb1_A015")
                    wstr = wstr & "," & drfd025("tb1_A016")
                    ' Each finished line passes through CNM_CUT before it is written, and OUTCNT
                    ' then counts it.
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes the buffered lines, and clearing fileOpen keeps the Finally
            ' block from closing a second time.
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            ' The new exception names this method in its message and keeps the original as
            ' InnerException; the Finally block still runs before it propagates.
            Throw New Exception("基FD025F201 " & ex.Message, ex)
        Finally
            ' Closing before the size check matters. Until the writer is closed, buffered text may
            ' not be on disk, and its open handle would keep File.Delete from removing the file.
            If fileOpen = True Then
                sw.Close()
            End If
            ' Runs even after an exception. When this call wrote no row, the file at pPATH is
            ' deleted only while it is empty, so lines appended to it by earlier calls are kept.
            ' Rows written before a failure are still added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, whether or not the query or the loop failed; it is
            ' still Nothing if ExecuteSql2 threw.
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        ' Normal completion returns True. The earlier assignment of False to the function name
        ' never becomes the result, because a failure leaves through the thrown exception instead.
        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD025F201 under record code 5F202, but reads only A024, A025 and
    ''' A026 and writes them as the last three of the six values.
    ''' </summary>
    Public Function 基FD025F202(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A024 As tb1_A024"
        sSql &= ",tb1.A025 As tb1_A025"
        sSql &= ",tb1.A026 As tb1_A026"
        sSql &= " from 様式24HF2 As tb1 "
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F202 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False

                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    wstr = wstr & """5F202" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' The first three value slots are fixed zeros, so the line keeps the six-value
                    ' layout of 5F201 with only its last three values taken from the row.
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & drfd025("tb1_A024")
                    wstr = wstr & "," & drfd025("tb1_A025")
                    wstr = wstr & "," & drfd025("tb1_A026")
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("基FD025F202 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            ' The same rule as in 基FD025F201 applies: a file left empty by a call that wrote
            ' nothing is deleted; otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD025F201 under record code 5F203, writing A284, A285 and A286 as
    ''' the last three values.
    ''' </summary>
    Public Function 基FD025F203(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A284 As tb1_A284"
        sSql &= ",tb1.A285 As tb1_A285"
        sSql &= ",tb1.A286 As tb1_A286"
        sSql &= " from 様式24HF2 As tb1 "
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F203 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False

                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    ' For example, year 2019, prefecture 13 and insurer 120 give the key
                    ' "5F2031913120".
                    wstr = wstr & """5F203" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' As in 5F202, three literal zeros fill the first value slots ahead of the
                    ' three columns read from the row.
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & drfd025("tb1_A284")
                    wstr = wstr & "," & drfd025("tb1_A285")
                    wstr = wstr & "," & drfd025("tb1_A286")
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("基FD025F203 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD025F201 under record code 5F204, writing A164, A165 and A166 as
    ''' the last three values.
    ''' </summary>
    Public Function 基FD025F204(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A164 As tb1_A164"
        sSql &= ",tb1.A165 As tb1_A165"
        sSql &= ",tb1.A166 As tb1_A166"
        sSql &= " from 様式24HF2 As tb1 "
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F204 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False

                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    wstr = wstr & """5F204" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Three literal zeros come before the three columns, keeping six values per
                    ' line.
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & drfd025("tb1_A164")
                    wstr = wstr & "," & drfd025("tb1_A165")
                    wstr = wstr & "," & drfd025("tb1_A166")
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("基FD025F204 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD025F201 under record code 5F205, writing A174, A175 and A176 as
    ''' the last three values.
    ''' </summary>
    Public Function 基FD025F205(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A174 As tb1_A174"
        sSql &= ",tb1.A175 As tb1_A175"
        sSql &= ",tb1.A176 As tb1_A176"
        sSql &= " from 様式24HF2 As tb1 "
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F205 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False

                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    wstr = wstr & """5F205" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Three literal zeros come before the three columns, keeping six values per
                    ' line.
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & drfd025("tb1_A174")
                    wstr = wstr & "," & drfd025("tb1_A175")
                    wstr = wstr & "," & drfd025("tb1_A176")
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("基FD025F205 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD025F201 under record code 5F206, writing A294, A295 and A296 as
    ''' the last three values.
    ''' </summary>
    Public Function 基FD025F206(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim drfd025 As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wstr As String = ""
        Dim fileOpen As Boolean = False

        sSql = "select "
        sSql &= " tb1.年度 As tb1_年度"
        sSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql &= ",tb1.保険者番号 As tb1_保険者番号"
        sSql &= ",tb1.A294 As tb1_A294"
        sSql &= ",tb1.A295 As tb1_A295"
        sSql &= ",tb1.A296 As tb1_A296"
        sSql &= " from 様式24HF2 As tb1 "
        sSql &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & _
                  " and   tb1.都道府県番号=" & ToSqlNumericLiteral(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & _
                  " and   tb1.保険者番号=" & ToSqlNumericLiteral(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        sSql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F206 = False
        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, sjisEnc)
        fileOpen = True
        Try
            OUTCNT = 0

            drfd025 = DBC.ExecuteSql2(sSql)
            If drfd025.HasRows = True Then
                'データフィールドを出力エリアにセット
                Do Until drfd025.Read = False

                    Dim 和暦 As Date = drfd025("tb1_年度")
                    Dim 年度 As String = drfd025("tb1_年度")
                    Dim 都道府県 As String = drfd025("tb1_都道府県番号")
                    Dim 保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & drfd025("tb1_保険者番号"))
                    If 保険者 = "0" Then 保険者 = ""
                    Dim 保険者番号 As String = Val(CStr(If(保険者 <> "", 保険者, drfd025("tb1_保険者番号")))).ToString("000")

                    wstr = ""
                    wstr = wstr & """5F206" & 和暦.ToString("yyyy").Substring(2, 2) & Val(drfd025("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' Three literal zeros come before the three columns, keeping six values per
                    ' line.
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & 0
                    wstr = wstr & "," & drfd025("tb1_A294")
                    wstr = wstr & "," & drfd025("tb1_A295")
                    wstr = wstr & "," & drfd025("tb1_A296")
                    sw.WriteLine(CNM_CUT(wstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("基FD025F206 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If drfd025 IsNot Nothing Then
                drfd025.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Parses the text as a Decimal in the invariant culture and prints it back, so only digits, an
    ''' optional minus sign and a decimal point reach the SQL. NumberStyles.Float accepts
    ''' surrounding spaces, a sign, a decimal point and an exponent, but not thousands separators: "
    ''' 13 " becomes "13" and "1e2" becomes "100". Empty or non-numeric text throws FormatException,
    ''' and Nothing throws ArgumentNullException.
    ''' </summary>
    Private Shared Function ToSqlNumericLiteral(pValue As String) As String
        Return Decimal.Parse(pValue, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
