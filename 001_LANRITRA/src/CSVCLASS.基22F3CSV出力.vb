' Exports one CSV file of rows from two joined tables for a given year and prefecture, covering
' either one insurer or every insurer flagged in the insurer master. The method builds a single
' SQL string, writes a fixed header, then streams reader rows into CSV lines. Each line takes its
' year from GetWareki2 and its insurer name from Refer, and passes through CNM_CUT before it is
' written. It shares the counters OUTCNT and CHKCNT with the rest of the class: OUTCNT is reset
' for each export and added to CHKCNT when rows were written. A file that ends with no data rows
' is deleted.
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Returns True whenever it finishes without an exception, even when no rows matched and the
    ''' file was deleted; a failure inside the Try is rethrown, not returned as False. pPATH is
    ''' overwritten, not appended to. g選択 picks the scope: 0 means only the insurer in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ,
    ''' and 1 means every insurer whose master row has SEL=1. Any other value makes both branches of
    ''' the filter false, so no rows are read and the file is removed.
    ''' </summary>
    Public Function 基22F3CSV出力(ByVal g選択 As Integer, ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so the Finally block can tell whether ExecuteSql2 returned a reader
        ' before it disposes it.
        Dim r As System.Data.Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim outLine As String = ""
        ' Set while the writer is open but not yet closed by the normal path; Finally uses it to
        ' close the writer after an exception.
        Dim flgERR As Boolean = False

        ' Each data group selects 17 columns: the nine H010 to H090 columns from tb1 and the eight
        ' H091 to H110 columns from tb2, with the final two digits 01 to 04 naming the group. The
        ' tb1_ and tb2_ aliases are the names the row loop reads, so renaming one here needs the
        ' same change below.
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H01001 As tb1_H01001"
        strSQL += ",tb1.H07101 As tb1_H07101"
        strSQL += ",tb1.H07801 As tb1_H07801"
        strSQL += ",tb1.H07901 As tb1_H07901"
        strSQL += ",tb1.H08001 As tb1_H08001"
        strSQL += ",tb1.H08101 As tb1_H08101"
        strSQL += ",tb1.H08801 As tb1_H08801"
        strSQL += ",tb1.H08901 As tb1_H08901"
        strSQL += ",tb1.H09001 As tb1_H09001"
        strSQL += ",tb2.H09101 As tb2_H09101"
        strSQL += ",tb2.H09801 As tb2_H09801"
        strSQL += ",tb2.H09901 As tb2_H09901"
        strSQL += ",tb2.H10001 As tb2_H10001"
        strSQL += ",tb2.H10101 As tb2_H10101"
        strSQL += ",tb2.H10801 As tb2_H10801"
        strSQL += ",tb2.H10901 As tb2_H10901"
        strSQL += ",tb2.H11001 As tb2_H11001"
        strSQL += ",tb1.H01002 As tb1_H01002"
        strSQL += ",tb1.H07102 As tb1_H07102"
        strSQL += ",tb1.H07802 As tb1_H07802"
        strSQL += ",tb1.H07902 As tb1_H07902"
        strSQL += ",tb1.H08002 As tb1_H08002"
        strSQL += ",tb1.H08102 As tb1_H08102"
        strSQL += ",tb1.H08802 As tb1_H08802"
        strSQL += ",tb1.H08902 As tb1_H08902"
        strSQL += ",tb1.H09002 As tb1_H09002"
        strSQL += ",tb2.H09102 As tb2_H09102"
        strSQL += ",tb2.H09802 As tb2_H09802"
        strSQL += ",tb2.H09902 As tb2_H09902"
        strSQL += ",tb2.H10002 As tb2_H10002"
        strSQL += ",tb2.H10102 As tb2_H10102"
        strSQL += ",tb2.H10802 As tb2_H10802"
        strSQL += ",tb2.H10902 As tb2_H10902"
        strSQL += ",tb2.H11002 As tb2_H11002"
        strSQL += ",tb1.H01003 As tb1_H01003"
        strSQL += ",tb1.H07103 As tb1_H07103"
        strSQL += ",tb1.H07803 As tb1_H07803"
        strSQL += ",tb1.H07903 As tb1_H07903"
        strSQL += ",tb1.H08003 As tb1_H08003"
        strSQL += ",tb1.H08103 As tb1_H08103"
        strSQL += ",tb1.H08803 As tb1_H08803"
        strSQL += ",tb1.H08903 As tb1_H08903"
        strSQL += ",tb1.H09003 As tb1_H09003"
        strSQL += ",tb2.H09103 As tb2_H09103"
        strSQL += ",tb2.H09803 As tb2_H09803"
        strSQL += ",tb2.H09903 As tb2_H09903"
        strSQL += ",tb2.H10003 As tb2_H10003"
        strSQL += ",tb2.H10103 As tb2_H10103"
        strSQL += ",tb2.H10803 As tb2_H10803"
        strSQL += ",tb2.H10903 As tb2_H10903"
        strSQL += ",tb2.H11003 As tb2_H11003"
        strSQL += ",tb1.H01004 As tb1_H01004"
        strSQL += ",tb1.H07104 As tb1_H07104"
        strSQL += ",tb1.H07804 As tb1_H07804"
        strSQL += ",tb1.H07904 As tb1_H07904"
        strSQL += ",tb1.H08004 As tb1_H08004"
        strSQL += ",tb1.H08104 As tb1_H08104"
        strSQL += ",tb1.H08804 As tb1_H08804"
        strSQL += ",tb1.H08904 As tb1_H08904"
        strSQL += ",tb1.H09004 As tb1_H09004"
        strSQL += ",tb2.H09104 As tb2_H09104"
        strSQL += ",tb2.H09804 As tb2_H09804"
        strSQL += ",tb2.H09904 As tb2_H09904"
        strSQL += ",tb2.H10004 As tb2_H10004"
        strSQL += ",tb2.H10104 As tb2_H10104"
        strSQL += ",tb2.H10804 As tb2_H10804"
        strSQL += ",tb2.H10904 As tb2_H10904"
        strSQL += ",tb2.H11004 As tb2_H11004"
        strSQL += " from 様式22HF3 As tb1 "
        ' The inner join on year, prefecture and insurer keeps only keys present in both tables;
        ' an insurer missing from either table produces no row.
        strSQL += " inner join 様式22HF32 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The year is compared as quoted text with single quotes doubled, while the prefecture
        ' number goes through Val, so non-numeric input becomes 0 and "13a" becomes 13.
        strSQL += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is pasted in as a literal, so with 0 the filter reads "((0=0 and tb1.保険者番号=12) or
        ' (0=1 and ...))" and only the first branch can hold. The subquery expects at most one
        ' master row per TCD/HCD pair.
        strSQL += "   and   " & "((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" & "  or  " & "(" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1))" & " "
        ' Sorting on the three key columns fixes the file order by year, then prefecture, then
        ' insurer.
        strSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        Dim sw As StreamWriter
        ' Code page 932 writes the file in Shift_JIS, the encoding the Japanese headers and names
        ' go out in.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        基22F3CSV出力 = False

        ' Opened outside the Try, so a failure to create the file escapes without the method-name
        ' prefix and the Finally cleanup does not run.
        sw = New StreamWriter(pPATH, False, enc)
        flgERR = True
        Try
            'ヘッド書き込み
            Dim s As String = ""
            ' The header has 72 fields: four key columns, then four groups of 17 item columns. The
            ' groups are told apart by no suffix, A, B and C, which match the SQL suffixes 01, 02,
            ' 03 and 04 in that order.
            s += """年度"""
            s += ",""都道府県番号"""
            s += ",""市町村番号"""
            s += ",""市町村名"""
            s += ",""#070"""
            s += ",""#071"""
            s += ",""#078"""
            s += ",""#079"""
            s += ",""#080"""
            s += ",""#081"""
            s += ",""#088"""
            s += ",""#089"""
            s += ",""#090"""
            s += ",""#091"""
            s += ",""#098"""
            s += ",""#099"""
            s += ",""#100"""
            s += ",""#101"""
            s += ",""#108"""
            s += ",""#109"""
            s += ",""#110"""
            s += ",""#070A"""
            s += ",""#071A"""
            s += ",""#078A"""
            s += ",""#079A"""
            s += ",""#080A"""
            s += ",""#081A"""
            s += ",""#088A"""
            s += ",""#089A"""
            s += ",""#090A"""
            s += ",""#091A"""
            s += ",""#098A"""
            s += ",""#099A"""
            s += ",""#100A"""
            s += ",""#101A"""
            s += ",""#108A"""
            s += ",""#109A"""
            s += ",""#110A"""
            s += ",""#070B"""
            s += ",""#071B"""
            s += ",""#078B"""
            s += ",""#079B"""
            s += ",""#080B"""
            s += ",""#081B"""
            s += ",""#088B"""
            s += ",""#089B"""
            s += ",""#090B"""
            s += ",""#091B"""
            s += ",""#098B"""
            s += ",""#099B"""
            s += ",""#100B"""
            s += ",""#101B"""
            s += ",""#108B"""
            s += ",""#109B"""
            s += ",""#110B"""
            s += ",""#070C"""
            s += ",""#071C"""
            s += ",""#078C"""
            s += ",""#079C"""
            s += ",""#080C"""
            s += ",""#081C"""
            s += ",""#088C"""
            s += ",""#089C"""
            s += ",""#090C"""
            s += ",""#091C"""
            s += ",""#098C"""
            s += ",""#099C"""
            s += ",""#100C"""
            s += ",""#101C"""
            s += ",""#108C"""
            s += ",""#109C"""
            s += ",""#110C"""
            sw.WriteLine(s)

            Dim oneLine As String = ""
            ' Reset before reading so that an empty or failed export leaves 0, which drives the
            ' deletion in Finally.
            OUTCNT = 0


            r = DBC.ExecuteSql2(strSQL)
            ' When the query returns no rows the loop is skipped, OUTCNT stays 0, and the
            ' header-only file is deleted in Finally.
            If r.HasRows Then

                Do While r.Read

                    Dim WK年度 As Date
                    WK年度 = CDate(r("tb1_年度"))

                    oneLine = ""
                    ' When the year value equals "2019/01/01", five months are added, giving
                    ' 2019/06/01, before GetWareki2 formats it with "ggJJ年度"; every other year is
                    ' formatted as read. The result is wrapped in double quotes.
                    If r("tb1_年度") = "2019/01/01" Then oneLine &= """" & GetWareki2(DateAdd("M", 5, r("tb1_年度")), "ggJJ年度") & """" Else oneLine &= """" & GetWareki2(r("tb1_年度"), "ggJJ年度") & """"
                    ' The numeric keys are zero-padded: prefecture 7 becomes "07" and insurer 12
                    ' becomes "012", while wider values keep all their digits.
                    oneLine &= "," & Val(r.Item("tb1_都道府県番号")).ToString("00")
                    oneLine &= "," & Val(r.Item("tb1_保険者番号")).ToString("000")
                    ' The name comes from a separate Refer lookup on the master for each row,
                    ' keyed by the raw prefecture and insurer values. It is quoted without
                    ' doubling any inner quotes.
                    oneLine &= ",""" & Refer("保険者マスタ", "HNM", "TCD=" & r("tb1_都道府県番号") & " AND " & "HCD" & "=" & r("tb1_保険者番号")) & """"

                    ' Text columns are quoted with inner double quotes doubled, so ab"c becomes
                    ' "ab""c"; a null or empty value leaves the field empty with no quotes.
                    oneLine &= "," & If((Not IsDBNull(r.Item("tb1_H01001")) AndAlso r.Item("tb1_H01001").Length > 0), ("""" & Replace(CStr(r.Item("tb1_H01001")), """", """""") & """"), "")
                    ' H071, H081 and all the tb2 columns are written as the reader returns them.
                    ' H078, H079, H080, H088, H089 and H090 pass through Int, which drops the
                    ' fraction toward negative infinity: 12.7 gives 12 and -2.5 gives -3.
                    oneLine &= "," & r.Item("tb1_H07101")
                    oneLine &= "," & Int(r.Item("tb1_H07801"))
                    oneLine &= "," & Int(r.Item("tb1_H07901"))
                    oneLine &= "," & Int(r.Item("tb1_H08001"))
                    oneLine &= "," & r.Item("tb1_H08101")
                    oneLine &= "," & Int(r.Item("tb1_H08801"))
                    oneLine &= "," & Int(r.Item("tb1_H08901"))
                    oneLine &= "," & Int(r.Item("tb1_H09001"))
                    oneLine &= "," & r.Item("tb2_H09101")
                    oneLine &= "," & r.Item("tb2_H09801")
                    oneLine &= "," & r.Item("tb2_H09901")
                    oneLine &= "," & r.Item("tb2_H10001")
                    oneLine &= "," & r.Item("tb2_H10101")
                    oneLine &= "," & r.Item("tb2_H10801")
                    oneLine &= "," & r.Item("tb2_H10901")
                    oneLine &= "," & r.Item("tb2_H11001")
                    ' The same layout repeats for group A (suffix 02), B (03) and C (04), and each
                    ' group's field order must stay aligned with its header group.
                    oneLine &= "," & If((Not IsDBNull(r.Item("tb1_H01002")) AndAlso r.Item("tb1_H01002").Length > 0), ("""" & Replace(CStr(r.Item("tb1_H01002")), """", """""") & """"), "")
                    oneLine &= "," & r.Item("tb1_H07102")
                    oneLine &= "," & Int(r.Item("tb1_H07802"))
                    oneLine &= "," & Int(r.Item("tb1_H07902"))
                    oneLine &= "," & Int(r.Item("tb1_H08002"))
                    oneLine &= "," & r.Item("tb1_H08102")
                    oneLine &= "," & Int(r.Item("tb1_H08802"))
                    oneLine &= "," & Int(r.Item("tb1_H08902"))
                    oneLine &= "," & Int(r.Item("tb1_H09002"))
                    oneLine &= "," & r.Item("tb2_H09102")
                    oneLine &= "," & r.Item("tb2_H09802")
                    oneLine &= "," & r.Item("tb2_H09902")
                    oneLine &= "," & r.Item("tb2_H10002")
                    oneLine &= "," & r.Item("tb2_H10102")
                    oneLine &= "," & r.Item("tb2_H10802")
                    oneLine &= "," & r.Item("tb2_H10902")
                    oneLine &= "," & r.Item("tb2_H11002")
                    oneLine &= "," & If((Not IsDBNull(r.Item("tb1_H01003")) AndAlso r.Item("tb1_H01003").Length > 0), ("""" & Replace(CStr(r.Item("tb1_H01003")), """", """""") & """"), "")
                    oneLine &= "," & r.Item("tb1_H07103")
                    oneLine &= "," & Int(r.Item("tb1_H07803"))
                    oneLine &= "," & Int(r.Item("tb1_H07903"))
                    oneLine &= "," & Int(r.Item("tb1_H08003"))
                    oneLine &= "," & r.Item("tb1_H08103")
                    oneLine &= "," & Int(r.Item("tb1_H08803"))
                    oneLine &= "," & Int(r.Item("tb1_H08903"))
                    oneLine &= "," & Int(r.Item("tb1_H09003"))
                    oneLine &= "," & r.Item("tb2_H09103")
                    oneLine &= "," & r.Item("tb2_H09803")
                    oneLine &= "," & r.Item("tb2_H09903")
                    oneLine &= "," & r.Item("tb2_H10003")
                    oneLine &= "," & r.Item("tb2_H10103")
                    oneLine &= "," & r.Item("tb2_H10803")
                    oneLine &= "," & r.Item("tb2_H10903")
                    oneLine &= "," & r.Item("tb2_H11003")
                    oneLine &= "," & If((Not IsDBNull(r.Item("tb1_H01004")) AndAlso r.Item("tb1_H01004").Length > 0), ("""" & Replace(CStr(r.Item("tb1_H01004")), """", """""") & """"), "")
                    oneLine &= "," & r.Item("tb1_H07104")
                    oneLine &= "," & Int(r.Item("tb1_H07804"))
                    oneLine &= "," & Int(r.Item("tb1_H07904"))
                    oneLine &= "," & Int(r.Item("tb1_H08004"))
                    oneLine &= "," & r.Item("tb1_H08104")
                    oneLine &= "," & Int(r.Item("tb1_H08804"))
                    oneLine &= "," & Int(r.Item("tb1_H08904"))
                    oneLine &= "," & Int(r.Item("tb1_H09004"))
                    oneLine &= "," & r.Item("tb2_H09104")
                    oneLine &= "," & r.Item("tb2_H09804")
                    oneLine &= "," & r.Item("tb2_H09904")
                    oneLine &= "," & r.Item("tb2_H10004")
                    oneLine &= "," & r.Item("tb2_H10104")
                    oneLine &= "," & r.Item("tb2_H10804")
                    oneLine &= "," & r.Item("tb2_H10904")
                    oneLine &= "," & r.Item("tb2_H11004")

                    ' Each finished line goes through CNM_CUT before it is written, and OUTCNT
                    ' counts only lines actually written.
                    sw.WriteLine(CNM_CUT(oneLine))
                    OUTCNT += 1
                Loop

            End If

            ' Closing here flushes the writer on success. flgERR is cleared only after the close,
            ' so Finally does not close the writer again.
            sw.Close()
            flgERR = False
        Catch ex As Exception
            ' Zeroing the count on error makes Finally delete the partial file and keeps this run
            ' out of CHKCNT.
            OUTCNT = 0
            ' Prefixes the method name to the message and keeps the original exception as
            ' InnerException.
            Throw New Exception("基22F3CSV出力 " & ex.Message, ex)
        Finally
            ' Closes the writer only when the normal Close was not reached.
            If flgERR = True Then
                sw.Close()
            End If
            ' Deletes the file whenever no data rows were written, which covers both a header-only
            ' file and one left by an error; otherwise this run's row count is added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and either kept or
            ' deleted.
            If r IsNot Nothing Then r.Dispose()
        End Try

        基22F3CSV出力 = True

    End Function


End Class
