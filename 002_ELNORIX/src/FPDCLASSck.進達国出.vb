' Three export routines each run one query for a prefecture through DBC.ExecuteSql2 and write
' every returned row as one comma-separated line in code page 932 to the file at pPATH. Each row
' passes through CNM_CUT before it is written. 進達国出 overwrites the file, while 未FD001国 and 未FD02国
' append to it, so the cleanup rules differ. Each routine resets the shared OUTCNT to zero, counts
' the lines it writes, and in Finally either deletes an empty output file or adds OUTCNT to the
' shared CHKCNT. Any error is rethrown with the routine name prefixed to its message.
Option Strict Off
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Returns True only when the whole loop finishes; any failure is rethrown, so False is never
    ''' returned to a caller.
    ''' </summary>
    Public Function 進達国出(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cmd As OdbcDataReader = Nothing
        Dim SQL, sWK As String
        Dim fileOpen As Boolean = False
        SQL = ""
        SQL = "select "
        SQL &= " tb1.TCD As tb1_TCD"
        SQL &= ",tb1.TNM As tb1_TNM"
        SQL &= " from 都道府県ﾏｽﾀ As tb1 "
        ' Val turns the code into a number before it is concatenated, so "13abc" becomes 13 and
        ' non-numeric text becomes 0, which matches no row.
        SQL &= "  where tb1.TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)

        進達国出 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' False means create or overwrite. The writer is opened before Try, so if opening fails,
        ' the Finally cleanup does not run.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)
        fileOpen = True

        Try
            OUTCNT = 0

            cmd = DBC.ExecuteSql2(SQL)

            If cmd.HasRows Then
                Do While cmd.Read
                    ' pﾈﾝﾄﾞ is parsed on every row, so text that is not a date fails here and
                    ' surfaces as the wrapped exception.
                    Dim wY As Date = CDate(pﾈﾝﾄﾞ)
                    sWK = ""
                    ' Val followed by "00" keeps two digits, so a year ending in 05 gives "05".
                    sWK &= Val(wY.ToString("yy")).ToString("00")
                    sWK &= "," & Val(cmd.Item("tb1_TCD")).ToString("00")
                    ' An empty name becomes an empty field; any other name is wrapped in double
                    ' quotes.
                    sWK &= "," & If(cmd.Item("tb1_TNM") <> "", """" & cmd.Item("tb1_TNM") & """", "")
                    sw.WriteLine(CNM_CUT(sWK))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            fileOpen = False

            進達国出 = True

        Catch ex As Exception
            Throw New Exception("進達国出 " & ex.Message, ex)
        Finally
            ' fileOpen is still True only when an exception skipped the Close in the Try, so the
            ' file is never closed twice.
            If fileOpen = True Then
                sw.Close()
            End If
            ' The file was created fresh, so zero lines means it holds nothing and is removed.
            ' When rows were written, even after a later failure, the partial count is still added
            ' to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Joins 繰入金額 to 県集計保険者 on year and insurer, keeps only DIV 'M' rows with 集計SEL01=1 and a
    ''' nonzero insurer number, and appends one line per row ordered by year, prefecture and
    ''' insurer. Returns True after cleanup when nothing was thrown.
    ''' </summary>
    Public Function 未FD001国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cmd As OdbcDataReader = Nothing
        Dim SQL, sWK As String
        Dim fileOpen As Boolean = False
        SQL = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.M011 As tb1_M011"
        SQL &= ",tb1.M012 As tb1_M012"
        SQL &= ",tb1.M013 As tb1_M013"
        SQL &= ",tb1.M014 As tb1_M014"
        SQL &= ",tb1.M015 As tb1_M015"
        SQL &= ",tb1.M021 As tb1_M021"
        SQL &= ",tb1.M022 As tb1_M022"
        SQL &= ",tb1.M023 As tb1_M023"
        SQL &= ",tb1.M024 As tb1_M024"
        SQL &= ",tb1.M031 As tb1_M031"
        SQL &= ",tb1.M032 As tb1_M032"
        SQL &= ",tb1.M033 As tb1_M033"
        SQL &= ",tb1.M034 As tb1_M034"
        SQL &= ",tb1.M035 As tb1_M035"
        SQL &= " FROM 繰入金額     As tb1 "
        SQL &= "     ,県集計保険者 As tb2 "
        ' Doubling single quotes lets the year be embedded as a string literal, while the
        ' prefecture is inserted as a number through Val.
        SQL &= "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='M' AND tb2.集計SEL01=1 AND tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号<>0"
        SQL &= " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        未FD001国 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' True appends, so lines from earlier calls on the same path are kept.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True

        Try
            OUTCNT = 0

            cmd = DBC.ExecuteSql2(SQL)

            If cmd.HasRows Then
                Do While cmd.Read
                    ' The stored year must be convertible by CDate, or the row fails.
                    Dim wY As Date = CDate(cmd.Item("tb1_年度"))
                    Dim nendo As String = cmd.Item("tb1_年度")
                    Dim todofuken As String = cmd.Item("tb1_都道府県番号")
                    ' An OLDHCD of "0" from 保険者マスタ counts as no old code. For example, OLDHCD "0"
                    ' with insurer 27 writes "027", while OLDHCD "105" writes "105".
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cmd.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim hCODE As String = Val(CStr(If(wHCD <> "", wHCD, cmd.Item("tb1_保険者番号")))).ToString("000")
                    sWK = ""
                    ' Takes the last two digits of the four-digit year, so 2024 gives "24".
                    sWK &= wY.ToString("yyyy").Substring(2, 2)
                    sWK &= "," & Val(cmd.Item("tb1_都道府県番号")).ToString("00")
                    sWK &= "," & hCODE
                    ' Amount columns are written as returned, without quoting or padding.
                    sWK &= "," & cmd.Item("tb1_M011")
                    sWK &= "," & cmd.Item("tb1_M012")
                    sWK &= "," & cmd.Item("tb1_M013")
                    sWK &= "," & cmd.Item("tb1_M014")
                    sWK &= "," & cmd.Item("tb1_M015")

                    sWK &= "," & cmd.Item("tb1_M021")
                    sWK &= "," & cmd.Item("tb1_M022")
                    sWK &= "," & cmd.Item("tb1_M023")
                    sWK &= "," & cmd.Item("tb1_M024")

                    sWK &= "," & cmd.Item("tb1_M031")
                    sWK &= "," & cmd.Item("tb1_M032")
                    sWK &= "," & cmd.Item("tb1_M033")
                    sWK &= "," & cmd.Item("tb1_M034")
                    sWK &= "," & cmd.Item("tb1_M035")

                    sw.WriteLine(CNM_CUT(sWK))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("未FD001国 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            ' An appended file may already hold lines from other calls, so it is deleted only when
            ' no rows were written and the file is also zero bytes long.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso (New FileInfo(pPATH)).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        未FD001国 = True
    End Function
    ''' <summary>
    ''' Same flow as 未FD001国 over 様式2M. Text columns are quoted when not empty, M013 is split into
    ''' three two-digit date fields, and M031 and M032 are written through Val.
    ''' </summary>
    Public Function 未FD02国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cmd As OdbcDataReader = Nothing
        Dim SQL, sWK As String
        Dim fileOpen As Boolean = False
        SQL = ""
        SQL = "SELECT "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.M011 As tb1_M011"
        SQL &= ",tb1.M012 As tb1_M012"
        SQL &= ",tb1.M013 As tb1_M013"
        SQL &= ",tb1.M017 As tb1_M017"
        SQL &= ",tb1.M018 As tb1_M018"
        SQL &= ",tb1.M019 As tb1_M019"
        SQL &= ",tb1.M020 As tb1_M020"
        SQL &= ",tb1.M021 As tb1_M021"
        SQL &= ",tb1.M031 As tb1_M031"
        SQL &= ",tb1.M032 As tb1_M032"
        SQL &= " FROM 様式2M       As tb1 "
        SQL &= "     ,県集計保険者 As tb2 "
        SQL &= "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='M' AND tb2.集計SEL01=1 AND tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号<>0"
        SQL &= " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        未FD02国 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True

        Try
            OUTCNT = 0

            cmd = DBC.ExecuteSql2(SQL)

            If cmd.HasRows Then
                Do While cmd.Read
                    Dim wY As Date = CDate(cmd.Item("tb1_年度"))
                    Dim nendo As String = cmd.Item("tb1_年度")
                    Dim todofuken As String = cmd.Item("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cmd.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' The padding to three digits is applied later, in the line that writes the
                    ' insurer code.
                    Dim hCODE As String = If(wHCD <> "", wHCD, cmd.Item("tb1_保険者番号"))
                    sWK = ""
                    sWK &= Val(wY.ToString("yy")).ToString("00")
                    sWK &= "," & Val(cmd.Item("tb1_都道府県番号")).ToString("00")
                    sWK &= "," & Val(hCODE).ToString("000")
                    sWK &= "," & If(cmd.Item("tb1_M011") <> "", """" & cmd.Item("tb1_M011") & """", "")
                    sWK &= "," & If(cmd.Item("tb1_M012") <> "", """" & cmd.Item("tb1_M012") & """", "")
                    ' When M013 is DBNull, each of the three date fields becomes "00". Otherwise
                    ' the GetWareki2 result, the month and the day are each passed through Val and
                    ' padded, so April gives "04".
                    sWK &= "," & Val(If(Not IsDBNull(cmd.Item("tb1_M013")), GetWareki2(cmd.Item("tb1_M013"), "JJ"), 0)).ToString("00")
                    ' Date.Parse reads the column text using the current culture.
                    sWK &= "," & Val(If(Not IsDBNull(cmd.Item("tb1_M013")), Date.Parse(cmd.Item("tb1_M013")).ToString("MM"), 0)).ToString("00")
                    sWK &= "," & Val(If(Not IsDBNull(cmd.Item("tb1_M013")), Date.Parse(cmd.Item("tb1_M013")).ToString("dd"), 0)).ToString("00")
                    sWK &= "," & If(cmd.Item("tb1_M017") <> "", """" & cmd.Item("tb1_M017") & """", "")
                    sWK &= "," & If(cmd.Item("tb1_M018") <> "", """" & cmd.Item("tb1_M018") & """", "")
                    sWK &= "," & If(cmd.Item("tb1_M019") <> "", """" & cmd.Item("tb1_M019") & """", "")
                    sWK &= "," & If(cmd.Item("tb1_M020") <> "", """" & cmd.Item("tb1_M020") & """", "")
                    sWK &= "," & If(cmd.Item("tb1_M021") <> "", """" & cmd.Item("tb1_M021") & """", "")
                    ' Val drops padding and trailing zeros, so "12.50" is written as 12.5.
                    sWK &= "," & Val(cmd.Item("tb1_M031"))
                    sWK &= "," & Val(cmd.Item("tb1_M032"))
                    sw.WriteLine(CNM_CUT(sWK))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            fileOpen = False
        Catch ex As Exception
            Throw New Exception("未FD02国 " & ex.Message, ex)
        Finally
            If fileOpen = True Then
                sw.Close()
            End If
            ' Uses the same deletion rule as 未FD001国, because this file is also opened for append.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso (New FileInfo(pPATH)).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        未FD02国 = True
    End Function

End Class
