' Exports one year's rows from the joined tables 様式22HF3N and 様式22HF32N to a CSV file in code page
' 932, for either one insurer or every insurer whose 保険者マスタ row has SEL=1. The single method
' builds the SQL, writes a fixed header, reads the rows through DBC.ExecuteSql2, formats each
' field in header order and writes each line through CNM_CUT. It shares two class counters: OUTCNT
' is reset and counts this call's data rows, and CHKCNT adds up rows across calls that produced
' output. A run that writes no data rows, or that fails inside the Try, leaves no file behind, and
' failures are rethrown with the method name prefixed.
Imports System.Web

Partial Public Class CSVCLASS


    ''' <summary>
    ''' Returns True whenever it finishes, including when no rows matched and the file was deleted.
    ''' Errors are thrown rather than reported as False, so callers must catch them and check OUTCNT
    ''' to learn whether a file was produced.
    ''' </summary>
    Public Function 基22F3続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rsdata As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim No As Date

        Dim wk As String = ""
        Dim retBOOL As Boolean
        Dim objStreamWriter As System.IO.StreamWriter
        Dim objEncoding As System.Text.Encoding
        ' Tracks whether the writer still needs closing. It is set right after opening and cleared
        ' after the normal close, so Finally closes the writer only on an error path and never
        ' closes it twice.
        Dim ﾌｧｲﾙｵｰﾌﾟﾝ AS Boolean = FALSE

        ' Every column gets a tb1_ or tb2_ alias, which the reader uses to look it up. The numeric
        ' suffixes 01 to 04 feed the header groups with no suffix, A, B and C, in that order.
        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H01001 As tb1_H01001"
        sql = sql & ",tb1.H07101 As tb1_H07101"
        sql = sql & ",tb1.H07801 As tb1_H07801"
        sql = sql & ",tb1.H07901 As tb1_H07901"
        sql = sql & ",tb1.H08001 As tb1_H08001"
        sql = sql & ",tb1.H08101 As tb1_H08101"
        sql = sql & ",tb1.H08801 As tb1_H08801"
        sql = sql & ",tb1.H08901 As tb1_H08901"
        sql = sql & ",tb1.H09001 As tb1_H09001"
        sql = sql & ",tb2.H09101 As tb2_H09101"
        sql = sql & ",tb2.H09801 As tb2_H09801"
        sql = sql & ",tb2.H09901 As tb2_H09901"
        sql = sql & ",tb2.H10001 As tb2_H10001"
        sql = sql & ",tb2.H10101 As tb2_H10101"
        sql = sql & ",tb2.H10801 As tb2_H10801"
        sql = sql & ",tb2.H10901 As tb2_H10901"
        sql = sql & ",tb2.H11001 As tb2_H11001"
        sql = sql & ",tb1.H01002 As tb1_H01002"
        sql = sql & ",tb1.H07102 As tb1_H07102"
        sql = sql & ",tb1.H07802 As tb1_H07802"
        sql = sql & ",tb1.H07902 As tb1_H07902"
        sql = sql & ",tb1.H08002 As tb1_H08002"
        sql = sql & ",tb1.H08102 As tb1_H08102"
        sql = sql & ",tb1.H08802 As tb1_H08802"
        sql = sql & ",tb1.H08902 As tb1_H08902"
        sql = sql & ",tb1.H09002 As tb1_H09002"
        sql = sql & ",tb2.H09102 As tb2_H09102"
        sql = sql & ",tb2.H09802 As tb2_H09802"
        sql = sql & ",tb2.H09902 As tb2_H09902"
        sql = sql & ",tb2.H10002 As tb2_H10002"
        sql = sql & ",tb2.H10102 As tb2_H10102"
        sql = sql & ",tb2.H10802 As tb2_H10802"
        sql = sql & ",tb2.H10902 As tb2_H10902"
        sql = sql & ",tb2.H11002 As tb2_H11002"
        sql = sql & ",tb1.H01003 As tb1_H01003"
        sql = sql & ",tb1.H07103 As tb1_H07103"
        sql = sql & ",tb1.H07803 As tb1_H07803"
        sql = sql & ",tb1.H07903 As tb1_H07903"
        sql = sql & ",tb1.H08003 As tb1_H08003"
        sql = sql & ",tb1.H08103 As tb1_H08103"
        sql = sql & ",tb1.H08803 As tb1_H08803"
        sql = sql & ",tb1.H08903 As tb1_H08903"
        sql = sql & ",tb1.H09003 As tb1_H09003"
        sql = sql & ",tb2.H09103 As tb2_H09103"
        sql = sql & ",tb2.H09803 As tb2_H09803"
        sql = sql & ",tb2.H09903 As tb2_H09903"
        sql = sql & ",tb2.H10003 As tb2_H10003"
        sql = sql & ",tb2.H10103 As tb2_H10103"
        sql = sql & ",tb2.H10803 As tb2_H10803"
        sql = sql & ",tb2.H10903 As tb2_H10903"
        sql = sql & ",tb2.H11003 As tb2_H11003"
        sql = sql & ",tb1.H01004 As tb1_H01004"
        sql = sql & ",tb1.H07104 As tb1_H07104"
        sql = sql & ",tb1.H07804 As tb1_H07804"
        sql = sql & ",tb1.H07904 As tb1_H07904"
        sql = sql & ",tb1.H08004 As tb1_H08004"
        sql = sql & ",tb1.H08104 As tb1_H08104"
        sql = sql & ",tb1.H08804 As tb1_H08804"
        sql = sql & ",tb1.H08904 As tb1_H08904"
        sql = sql & ",tb1.H09004 As tb1_H09004"
        sql = sql & ",tb2.H09104 As tb2_H09104"
        sql = sql & ",tb2.H09804 As tb2_H09804"
        sql = sql & ",tb2.H09904 As tb2_H09904"
        sql = sql & ",tb2.H10004 As tb2_H10004"
        sql = sql & ",tb2.H10104 As tb2_H10104"
        sql = sql & ",tb2.H10804 As tb2_H10804"
        sql = sql & ",tb2.H10904 As tb2_H10904"
        sql = sql & ",tb2.H11004 As tb2_H11004"
        sql = sql & " from 様式22HF3N As tb1 "
        ' Inner join, so an insurer is exported only when both tables hold a row for the same
        ' year, prefecture and insurer. A row missing from either table drops that insurer from
        ' the output.
        sql = sql & " inner join 様式22HF32N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The year is quoted with its single quotes doubled, while the two codes pass through Val,
        ' so only a leading number survives ("13abc" gives 13, "" gives 0). g選択 is written in as a
        ' literal: 0 selects the one insurer, 1 selects every insurer whose master row has SEL=1,
        ' and any other value matches nothing.
        sql = sql & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
        "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
        "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' This ordering fixes the row order of the CSV.
        sql = sql & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基22F3続CSV出力 = False

        'ファイル名取得
        objEncoding = System.Text.Encoding.GetEncoding(932)                   '文字コード指定            
        ' Passing False for append overwrites any existing file at pPATH. The file is opened
        ' before the Try, so a failure here escapes unwrapped and the Finally cleanup does not
        ' run.
        objStreamWriter = New System.IO.StreamWriter(pPATH, False, objEncoding)    'ファイル削除
        ﾌｧｲﾙｵｰﾌﾟﾝ = TRUE

        Try

            ' The header has 72 names: four key columns, then four groups of the same 17 codes.
            ' Its order must match the order the row fields are appended below, or values land
            ' under the wrong heading.
            wk = ""
            wk = wk & """年度"""
            wk = wk & ",""都道府県番号"""
            wk = wk & ",""市町村番号"""
            wk = wk & ",""市町村名"""
            wk = wk & ",""#070"""
            wk = wk & ",""#071"""
            wk = wk & ",""#078"""
            wk = wk & ",""#079"""
            wk = wk & ",""#080"""
            wk = wk & ",""#081"""
            wk = wk & ",""#088"""
            wk = wk & ",""#089"""
            wk = wk & ",""#090"""
            wk = wk & ",""#091"""
            wk = wk & ",""#098"""
            wk = wk & ",""#099"""
            wk = wk & ",""#100"""
            wk = wk & ",""#101"""
            wk = wk & ",""#108"""
            wk = wk & ",""#109"""
            wk = wk & ",""#110"""
            wk = wk & ",""#070A"""
            wk = wk & ",""#071A"""
            wk = wk & ",""#078A"""
            wk = wk & ",""#079A"""
            wk = wk & ",""#080A"""
            wk = wk & ",""#081A"""
            wk = wk & ",""#088A"""
            wk = wk & ",""#089A"""
            wk = wk & ",""#090A"""
            wk = wk & ",""#091A"""
            wk = wk & ",""#098A"""
            wk = wk & ",""#099A"""
            wk = wk & ",""#100A"""
            wk = wk & ",""#101A"""
            wk = wk & ",""#108A"""
            wk = wk & ",""#109A"""
            wk = wk & ",""#110A"""
            wk = wk & ",""#070B"""
            wk = wk & ",""#071B"""
            wk = wk & ",""#078B"""
            wk = wk & ",""#079B"""
            wk = wk & ",""#080B"""
            wk = wk & ",""#081B"""
            wk = wk & ",""#088B"""
            wk = wk & ",""#089B"""
            wk = wk & ",""#090B"""
            wk = wk & ",""#091B"""
            wk = wk & ",""#098B"""
            wk = wk & ",""#099B"""
            wk = wk & ",""#100B"""
            wk = wk & ",""#101B"""
            wk = wk & ",""#108B"""
            wk = wk & ",""#109B"""
            wk = wk & ",""#110B"""
            wk = wk & ",""#070C"""
            wk = wk & ",""#071C"""
            wk = wk & ",""#078C"""
            wk = wk & ",""#079C"""
            wk = wk & ",""#080C"""
            wk = wk & ",""#081C"""
            wk = wk & ",""#088C"""
            wk = wk & ",""#089C"""
            wk = wk & ",""#090C"""
            wk = wk & ",""#091C"""
            wk = wk & ",""#098C"""
            wk = wk & ",""#099C"""
            wk = wk & ",""#100C"""
            wk = wk & ",""#101C"""
            wk = wk & ",""#108C"""
            wk = wk & ",""#109C"""
            wk = wk & ",""#110C"""
            objStreamWriter.WriteLine(wk)              'データ書き込み

            ' Reset per call so that the Finally block judges only this export.
            OUTCNT = 0

            ' The query runs inside the Try, so a database error is wrapped, and the header-only
            ' file is deleted in Finally.
            rsdata = DBC.ExecuteSql2(sql)

            ' With no rows the loop is skipped and OUTCNT stays 0, so Finally deletes the
            ' header-only file.
            If rsdata.HasRows Then

                While (rsdata.Read())
                    ' CDate throws on a year value that is not a date, which aborts the export
                    ' through the Catch.
                    No = CDate(rsdata("tb1_年度"))

                    wk = ""
                    ' Only the year 2019/01/01 is shifted before conversion: DateAdd adds 5 months
                    ' and passes 2019/06/01 to GetWareki2. Every other year is passed unchanged.
                    If rsdata("tb1_年度") = "2019/01/01" Then
                        wk = wk & """" & GetWareki2(CStr(DateAdd("M", 5, rsdata("tb1_年度"))), "ggJJ年度") & """" '年度
                    Else
                        wk = wk & """" & GetWareki2(CStr(rsdata("tb1_年度")), "ggJJ年度") & """" '年度
                    End If
                    ' Val yields a number, which is zero-padded to two digits, e.g. 7 becomes
                    ' "07". A value that is already two digits, such as 13, stays "13".
                    wk = wk & "," & Val(rsdata("tb1_都道府県番号")).ToString("00")     '都道府県番号
                    ' Same padding to three digits, e.g. 12 becomes "012".
                    wk = wk & "," & Val(rsdata("tb1_保険者番号")).ToString("000")      '市町村番号
                    ' Runs one lookup per row, keyed by the raw prefecture and insurer values. The
                    ' name is placed between double quotes exactly as Refer returns it.
                    wk = wk & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & rsdata("tb1_都道府県番号") & " AND " & "HCD" & "=" & rsdata("tb1_保険者番号")) & """"           '市町村名
                    ' The text column is quoted with any embedded double quotes doubled, so He
                    ' said "x" becomes "He said ""x""". A null or empty value becomes an empty
                    ' field, which keeps the column count fixed.
                    wk = wk & "," & If(Not IsDBNull(rsdata("tb1_H01001")) AndAlso rsdata("tb1_H01001").Length > 0, """" & Replace(CStr(rsdata("tb1_H01001")), """", """""") & """", "")       '#070
                    ' Columns like this one are appended in their default string form, without
                    ' quotes.
                    wk = wk & "," & rsdata("tb1_H07101")              '#071
                    ' Int rounds toward negative infinity, so 12.9 becomes 12 and -0.5 becomes -1.
                    ' Negative values therefore do not simply lose their fraction.
                    wk = wk & "," & Int(rsdata("tb1_H07801"))           '#078
                    wk = wk & "," & Int(rsdata("tb1_H07901"))           '#079
                    wk = wk & "," & Int(rsdata("tb1_H08001"))           '#080
                    wk = wk & "," & rsdata("tb1_H08101")              '#081
                    wk = wk & "," & Int(rsdata("tb1_H08801"))           '#088
                    wk = wk & "," & Int(rsdata("tb1_H08901"))           '#089
                    wk = wk & "," & Int(rsdata("tb1_H09001"))           '#090
                    ' From here to #110, each group's columns come from the second joined table.
                    wk = wk & "," & rsdata("tb2_H09101")              '#091
                    wk = wk & "," & rsdata("tb2_H09801")              '#098
                    wk = wk & "," & rsdata("tb2_H09901")              '#099
                    wk = wk & "," & rsdata("tb2_H10001")              '#100
                    wk = wk & "," & rsdata("tb2_H10101")              '#101
                    wk = wk & "," & rsdata("tb2_H10801")              '#108
                    wk = wk & "," & rsdata("tb2_H10901")              '#109
                    wk = wk & "," & rsdata("tb2_H11001")              '#110
                    ' The A group repeats the same 17-column pattern using suffix 02, including
                    ' the quoting of the text column and the Int conversions.
                    wk = wk & "," & If(Not IsDBNull(rsdata("tb1_H01002")) AndAlso rsdata("tb1_H01002").Length > 0, """" & Replace(CStr(rsdata("tb1_H01002")), """", """""") & """", "")       '#070A
                    wk = wk & "," & rsdata("tb1_H07102")              '#071A
                    wk = wk & "," & Int(rsdata("tb1_H07802"))           '#078A
                    wk = wk & "," & Int(rsdata("tb1_H07902"))           '#079A
                    wk = wk & "," & Int(rsdata("tb1_H08002"))           '#080A
                    wk = wk & "," & rsdata("tb1_H08102")              '#081A
                    wk = wk & "," & Int(rsdata("tb1_H08802"))           '#088A
                    wk = wk & "," & Int(rsdata("tb1_H08902"))           '#089A
                    wk = wk & "," & Int(rsdata("tb1_H09002"))           '#090A
                    wk = wk & "," & rsdata("tb2_H09102")              '#091A
                    wk = wk & "," & rsdata("tb2_H09802")              '#098A
                    wk = wk & "," & rsdata("tb2_H09902")              '#099A
                    wk = wk & "," & rsdata("tb2_H10002")              '#100A
                    wk = wk & "," & rsdata("tb2_H10102")              '#101A
                    wk = wk & "," & rsdata("tb2_H10802")              '#108A
                    wk = wk & "," & rsdata("tb2_H10902")              '#109A
                    wk = wk & "," & rsdata("tb2_H11002")              '#110A
                    ' The B group uses suffix 03 in the same pattern.
                    wk = wk & "," & If(Not IsDBNull(rsdata("tb1_H01003")) AndAlso rsdata("tb1_H01003").Length > 0, """" & Replace(CStr(rsdata("tb1_H01003")), """", """""") & """", "")       '#070B
                    wk = wk & "," & rsdata("tb1_H07103")              '#071B
                    wk = wk & "," & Int(rsdata("tb1_H07803"))           '#078B
                    wk = wk & "," & Int(rsdata("tb1_H07903"))           '#079B
                    wk = wk & "," & Int(rsdata("tb1_H08003"))           '#080B
                    wk = wk & "," & rsdata("tb1_H08103")              '#081B
                    wk = wk & "," & Int(rsdata("tb1_H08803"))           '#088B
                    wk = wk & "," & Int(rsdata("tb1_H08903"))           '#089B
                    wk = wk & "," & Int(rsdata("tb1_H09003"))           '#090B
                    wk = wk & "," & rsdata("tb2_H09103")              '#091B
                    wk = wk & "," & rsdata("tb2_H09803")              '#098B
                    wk = wk & "," & rsdata("tb2_H09903")              '#099B
                    wk = wk & "," & rsdata("tb2_H10003")              '#100B
                    wk = wk & "," & rsdata("tb2_H10103")              '#101B
                    wk = wk & "," & rsdata("tb2_H10803")              '#108B
                    wk = wk & "," & rsdata("tb2_H10903")              '#109B
                    wk = wk & "," & rsdata("tb2_H11003")              '#110B
                    ' The C group uses suffix 04 in the same pattern.
                    wk = wk & "," & If(Not IsDBNull(rsdata("tb1_H01004")) AndAlso rsdata("tb1_H01004").Length > 0, """" & Replace(CStr(rsdata("tb1_H01004")), """", """""") & """", "")       '#070C
                    wk = wk & "," & rsdata("tb1_H07104")              '#071C
                    wk = wk & "," & Int(rsdata("tb1_H07804"))           '#078C
                    wk = wk & "," & Int(rsdata("tb1_H07904"))           '#079C
                    wk = wk & "," & Int(rsdata("tb1_H08004"))           '#080C
                    wk = wk & "," & rsdata("tb1_H08104")              '#081C
                    wk = wk & "," & Int(rsdata("tb1_H08804"))           '#088C
                    wk = wk & "," & Int(rsdata("tb1_H08904"))           '#089C
                    wk = wk & "," & Int(rsdata("tb1_H09004"))           '#090C
                    wk = wk & "," & rsdata("tb2_H09104")              '#091C
                    wk = wk & "," & rsdata("tb2_H09804")              '#098C
                    wk = wk & "," & rsdata("tb2_H09904")              '#099C
                    wk = wk & "," & rsdata("tb2_H10004")              '#100C
                    wk = wk & "," & rsdata("tb2_H10104")              '#101C
                    wk = wk & "," & rsdata("tb2_H10804")              '#108C
                    wk = wk & "," & rsdata("tb2_H10904")              '#109C
                    wk = wk & "," & rsdata("tb2_H11004")              '#110C

                    ' The whole line, not each field, is passed through CNM_CUT before it is
                    ' written.
                    objStreamWriter.WriteLine(CNM_CUT(wk))              'データ書き込み

                    ' Counts data lines only; the header is not included.
                    OUTCNT = OUTCNT + 1
                End While

            End If

            ' Normal close. The flag is cleared next, so Finally does not close the writer again.
            objStreamWriter.Close()
            ﾌｧｲﾙｵｰﾌﾟﾝ = FALSE

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file, and it also stops
            ' this call's rows from being added to CHKCNT.
            OUTCNT = 0
            ' The message is prefixed with the method name and the original exception is kept as
            ' InnerException. Finally still runs before the exception leaves.
            Throw New Exception("基22F3続CSV出力 " & ex.Message, ex)
        Finally
            ' Reached with the flag still set only when an exception interrupted the Try, so the
            ' file is released before it is deleted.
            If ﾌｧｲﾙｵｰﾌﾟﾝ = TRUE Then
                objStreamWriter.Close()
            End If
            ' This runs after a rethrown error as well. When no data row was written, or an error
            ' occurred, the file is deleted, so a header-only or partial file never remains.
            ' Otherwise this call's rows are added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset here, so it builds up over successive calls.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader stays Nothing if the query failed before it was assigned, so the check
            ' prevents a second exception during cleanup.
            If rsdata IsNot Nothing Then rsdata.Dispose()
        End Try

        基22F3続CSV出力 = True

    End Function
End Class
