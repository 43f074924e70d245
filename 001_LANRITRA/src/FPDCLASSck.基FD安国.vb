' Exports one year's 基盤安定表 rows for one prefecture to a comma-separated file in code page 932
' (Shift_JIS). 基FD安国 builds the query, reads rows through DBC.ExecuteSql2, looks up each insurer's
' output number and name in 保険者マスタ through Refer, and writes one line per row through CNM_CUT. The
' class counters OUTCNT and CHKCNT are shared state. OUTCNT is reset to count this call's lines
' and is added to CHKCNT when the file is kept. A call that writes no lines deletes the output
' file.
Option Explicit On
Imports System.IO
Imports System.Text
Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Overwrites any existing file at pPATH and returns True once every row is written and the
    ''' file is closed. pﾈﾝﾄﾞ is matched as text against 年度, and it must also convert to a Date,
    ''' because the year column is built from it.
    ''' </summary>
    Public Function 基FD安国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SqlSTR As String = ""
        Dim STR As String = ""
        Dim fileOpen As Boolean = False
        ' Columns get a tb1_ prefix because the reader is indexed by these aliases below. The
        ' written column order comes from the loop, not from this list: X10 is selected after
        ' X0903 but written after X09_7.
        SqlSTR = "select "
        SqlSTR += " tb1.年度 As tb1_年度"
        SqlSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SqlSTR += ",tb1.X0201 As tb1_X0201"
        SqlSTR += ",tb1.X0301 As tb1_X0301"
        SqlSTR += ",tb1.X0401 As tb1_X0401"
        SqlSTR += ",tb1.X0501 As tb1_X0501"
        SqlSTR += ",tb1.X0601 As tb1_X0601"
        SqlSTR += ",tb1.X0701 As tb1_X0701"
        SqlSTR += ",tb1.X0801 As tb1_X0801"
        SqlSTR += ",tb1.X0901 As tb1_X0901"
        SqlSTR += ",tb1.X0202 As tb1_X0202"
        SqlSTR += ",tb1.X0302 As tb1_X0302"
        SqlSTR += ",tb1.X0402 As tb1_X0402"
        SqlSTR += ",tb1.X0502 As tb1_X0502"
        SqlSTR += ",tb1.X0602 As tb1_X0602"
        SqlSTR += ",tb1.X0702 As tb1_X0702"
        SqlSTR += ",tb1.X0802 As tb1_X0802"
        SqlSTR += ",tb1.X0902 As tb1_X0902"
        SqlSTR += ",tb1.X0203 As tb1_X0203"
        SqlSTR += ",tb1.X0303 As tb1_X0303"
        SqlSTR += ",tb1.X0403 As tb1_X0403"
        SqlSTR += ",tb1.X0503 As tb1_X0503"
        SqlSTR += ",tb1.X0603 As tb1_X0603"
        SqlSTR += ",tb1.X0703 As tb1_X0703"
        SqlSTR += ",tb1.X0803 As tb1_X0803"
        SqlSTR += ",tb1.X0903 As tb1_X0903"
        SqlSTR += ",tb1.X10 As tb1_X10"
        SqlSTR += ",tb1.X0404 As tb1_X0404"
        SqlSTR += ",tb1.X0504 As tb1_X0504"
        SqlSTR += ",tb1.X0604 As tb1_X0604"
        SqlSTR += ",tb1.X0704 As tb1_X0704"
        SqlSTR += ",tb1.X0804 As tb1_X0804"
        SqlSTR += ",tb1.X0904 As tb1_X0904"
        SqlSTR += ",tb1.X0405 As tb1_X0405"
        SqlSTR += ",tb1.X0505 As tb1_X0505"
        SqlSTR += ",tb1.X0605 As tb1_X0605"
        SqlSTR += ",tb1.X0705 As tb1_X0705"
        SqlSTR += ",tb1.X0805 As tb1_X0805"
        SqlSTR += ",tb1.X0905 As tb1_X0905"
        SqlSTR += ",tb1.X0406 As tb1_X0406"
        SqlSTR += ",tb1.X0506 As tb1_X0506"
        SqlSTR += ",tb1.X0606 As tb1_X0606"
        SqlSTR += ",tb1.X0706 As tb1_X0706"
        SqlSTR += ",tb1.X0806 As tb1_X0806"
        SqlSTR += ",tb1.X0906 As tb1_X0906"
        SqlSTR += ",tb1.X0204 As tb1_X0204"
        SqlSTR += ",tb1.X0304 As tb1_X0304"
        SqlSTR += ",tb1.X04_7 As tb1_X04_7"
        SqlSTR += ",tb1.X05_7 As tb1_X05_7"
        SqlSTR += ",tb1.X06_7 As tb1_X06_7"
        SqlSTR += ",tb1.X07_7 As tb1_X07_7"
        SqlSTR += ",tb1.X08_7 As tb1_X08_7"
        SqlSTR += ",tb1.X09_7 As tb1_X09_7"
        SqlSTR += ",tb1.X04_8 As tb1_X04_8"
        SqlSTR += ",tb1.X05_8 As tb1_X05_8"
        SqlSTR += ",tb1.X06_8 As tb1_X06_8"
        SqlSTR += ",tb1.X07_8 As tb1_X07_8"
        SqlSTR += ",tb1.X08_8 As tb1_X08_8"
        SqlSTR += ",tb1.X09_8 As tb1_X09_8"
        SqlSTR += " from 基盤安定表 As tb1 "
        ' Single quotes in the year are doubled so they stay inside the SQL literal. The
        ' prefecture goes through Val, so non-numeric text becomes 0. Rows whose insurer number is
        ' 0 are left out.
        SqlSTR += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' The sort puts the lines in ascending insurer-number order within the single year and
        ' prefecture.
        SqlSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        Dim ret As Boolean = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The file is created before the Try, so a failure here propagates unwrapped and skips the
        ' cleanup. fileOpen tells Finally whether the writer still needs closing.
        Dim cfile As New StreamWriter(pPATH, False, enc)
        fileOpen = True
        Try
            ' OUTCNT is reset here so that it counts only this call's lines, which the Finally
            ' block relies on.
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SqlSTR)
            If dr.HasRows = True Then
                While dr.Read
                                ' The year comes from the parameter, not the row. The where clause
                                ' makes them equal, and the string converts implicitly to Date.
                                Dim 年度 As Date
                                Dim 都道府県番号 As String
                                Dim 保険者番号 As String
                                年度 = pﾈﾝﾄﾞ
                                都道府県番号 = dr("tb1_都道府県番号")
                                ' The old insurer code replaces the current HCD when one is set. A
                                ' result of "0" is treated like no result, so the row's own 保険者番号
                                ' is used.
                                Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "TCD=" & dr("tb1_都道府県番号") & " AND " & "HCD=" & dr("tb1_保険者番号"))
                                If wOLDHCD = "0" Then
                                    wOLDHCD = ""
                                End If
                                保険者番号 = If(wOLDHCD <> "", wOLDHCD, dr("tb1_保険者番号"))
                                保険者番号 = Val(保険者番号).ToString("000")
                                ' STR is rebuilt from empty for each row. Fields are joined with
                                ' commas and have no trailing separator.
                                STR = ""
                                ' Two-digit year: for a 2005 date, "yy" gives "05", Val gives 5,
                                ' and "00" restores "05". Prefecture 3 becomes "03", and insurer
                                ' "12" becomes "012".
                                STR &= Val(年度.ToString("yy")).ToString("00")
                                STR &= "," & Val(dr("tb1_都道府県番号")).ToString("00")
                                STR &= "," & Val(保険者番号).ToString("000")
                                ' The name is looked up twice with the same keys. It is written
                                ' inside double quotes when non-empty, and as an empty field
                                ' otherwise.
                                STR &= "," & If(Refer("保険者マスタ", "HNM", "TCD=" & dr("tb1_都道府県番号") & " AND " & "HCD" & "=" & dr("tb1_保険者番号")) <> "", """" & Refer("保険者マスタ", "HNM", "TCD=" & dr("tb1_都道府県番号") & " AND " & "HCD" & "=" & dr("tb1_保険者番号")) & """", "")
                                ' Each numeric column is written as Val's result with no padding
                                ' or fixed decimals.
                                STR &= "," & Val(dr("tb1_X0201"))
                                STR &= "," & Val(dr("tb1_X0301"))
                                STR &= "," & Val(dr("tb1_X0401"))
                                STR &= "," & Val(dr("tb1_X0501"))
                                STR &= "," & Val(dr("tb1_X0601"))
                                STR &= "," & Val(dr("tb1_X0701"))
                                STR &= "," & Val(dr("tb1_X0801"))
                                STR &= "," & Val(dr("tb1_X0901"))
                                STR &= "," & Val(dr("tb1_X0202"))
                                STR &= "," & Val(dr("tb1_X0302"))
                                STR &= "," & Val(dr("tb1_X0402"))
                                STR &= "," & Val(dr("tb1_X0502"))
                                STR &= "," & Val(dr("tb1_X0602"))
                                STR &= "," & Val(dr("tb1_X0702"))
                                STR &= "," & Val(dr("tb1_X0802"))
                                STR &= "," & Val(dr("tb1_X0902"))
                                STR &= "," & Val(dr("tb1_X0203"))
                                STR &= "," & Val(dr("tb1_X0303"))
                                STR &= "," & Val(dr("tb1_X0403"))
                                STR &= "," & Val(dr("tb1_X0503"))
                                STR &= "," & Val(dr("tb1_X0603"))
                                STR &= "," & Val(dr("tb1_X0703"))
                                STR &= "," & Val(dr("tb1_X0803"))
                                STR &= "," & Val(dr("tb1_X0903"))
                                ' X0204 and X0304 are written here, ahead of the _7 group and X10,
                                ' unlike their place in the select list.
                                STR &= "," & Val(dr("tb1_X0204"))
                                STR &= "," & Val(dr("tb1_X0304"))
                                STR &= "," & Val(dr("tb1_X04_7"))
                                STR &= "," & Val(dr("tb1_X05_7"))
                                STR &= "," & Val(dr("tb1_X06_7"))
                                STR &= "," & Val(dr("tb1_X07_7"))
                                STR &= "," & Val(dr("tb1_X08_7"))
                                STR &= "," & Val(dr("tb1_X09_7"))
                                STR &= "," & Val(dr("tb1_X10"))
                                STR &= "," & Val(dr("tb1_X0404"))
                                STR &= "," & Val(dr("tb1_X0504"))
                                STR &= "," & Val(dr("tb1_X0604"))
                                STR &= "," & Val(dr("tb1_X0704"))
                                STR &= "," & Val(dr("tb1_X0804"))
                                STR &= "," & Val(dr("tb1_X0904"))
                                STR &= "," & Val(dr("tb1_X0405"))
                                STR &= "," & Val(dr("tb1_X0505"))
                                STR &= "," & Val(dr("tb1_X0605"))
                                STR &= "," & Val(dr("tb1_X0705"))
                                STR &= "," & Val(dr("tb1_X0805"))
                                STR &= "," & Val(dr("tb1_X0905"))
                                STR &= "," & Val(dr("tb1_X0406"))
                                STR &= "," & Val(dr("tb1_X0506"))
                                STR &= "," & Val(dr("tb1_X0606"))
                                STR &= "," & Val(dr("tb1_X0706"))
                                STR &= "," & Val(dr("tb1_X0806"))
                                STR &= "," & Val(dr("tb1_X0906"))
                                STR &= "," & Val(dr("tb1_X04_8"))
                                STR &= "," & Val(dr("tb1_X05_8"))
                                STR &= "," & Val(dr("tb1_X06_8"))
                                STR &= "," & Val(dr("tb1_X07_8"))
                                STR &= "," & Val(dr("tb1_X08_8"))
                                STR &= "," & Val(dr("tb1_X09_8"))
                                ' CNM_CUT is applied to the whole finished line. OUTCNT counts
                                ' only lines actually written.
                                cfile.WriteLine(CNM_CUT(STR))
                                OUTCNT += 1

                            End While
            End If
            ' Closing on the success path and clearing fileOpen keeps Finally from closing the
            ' writer a second time.
            cfile.Close()
            fileOpen = False
            ret = True
        Catch ex As Exception
            ' Errors from the query, lookups or writing are rethrown with the method name prefixed
            ' and the original as the inner exception.
            Throw New Exception("基FD安国 " & ex.Message, ex)
        Finally
            ' Only reached with fileOpen still True when an exception interrupted the loop.
            If fileOpen = True Then
                cfile.Close()
            End If
            ' An empty result leaves no file behind. This also runs after an exception, so lines
            ' written before the exception stay in the file and are added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on every path that got as far as the query.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        ' A False value is never returned after an exception, because the Catch always throws.
        Return ret
    End Function
End Class
