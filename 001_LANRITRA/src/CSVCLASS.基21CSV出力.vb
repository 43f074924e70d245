' Exports one year's rows of the 様式2H table for a single prefecture to a CSV file, either for one
' insurer number or for every insurer flagged with SEL=1 in 保険者マスタ. The function builds the query
' text, opens the output file with code page 932, writes a fixed quoted header line, then streams
' the reader's rows into matching lines and counts them in the class field OUTCNT. The Finally
' block settles the outcome. It closes the writer if an error left it open, deletes the file when
' the write failed or produced no data rows, otherwise adds OUTCNT to CHKCNT, and disposes the
' reader. The function returns True whenever no exception escapes, including the case where no
' rows matched and the file was removed.
Imports System.Web
Imports System.Data.Odbc
Imports System.IO

Partial Public Class CSVCLASS

    '================================================================================
    '  基21 CSV 出力
    '================================================================================
    Public Function 基21CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '------------------------------------------------
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        ' Holds one output line at a time: first the header, then each data row, reset to empty
        ' before each row is built.
        Dim CSVﾃﾞｰﾀ As String = ""
        ' The writer is opened before the Try and closed either at the end of the Try or in
        ' Finally, depending on writeFlag.
        Dim OS As System.IO.StreamWriter = Nothing
        ' Finally reads this flag: True means the file was opened but never closed normally, so it
        ' is closed and deleted.
        Dim writeFlag As Boolean = False                     'csvファイル書き込み中フラグ


        'スキーマ 2(新)
        SQLtext = "select "
        ' Every column gets a tb1_ alias, and the row loop reads values by those aliases, so the
        ' order of this SELECT list does not decide the CSV column order.
        SQLtext += " tb1.年度 As tb1_年度"
        SQLtext += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext += ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext += ",tb1.H011 As tb1_H011"
        SQLtext += ",tb1.H012 As tb1_H012"
        SQLtext += ",tb1.H013 As tb1_H013"
        SQLtext += ",tb1.H014 As tb1_H014"
        SQLtext += ",tb1.H015 As tb1_H015"
        SQLtext += ",tb1.H016 As tb1_H016"
        SQLtext += ",tb1.H013A As tb1_H013A"
        SQLtext += ",tb1.H014A As tb1_H014A"
        SQLtext += ",tb1.H015A As tb1_H015A"
        SQLtext += ",tb1.H016A As tb1_H016A"
        SQLtext += ",tb1.H013B As tb1_H013B"
        SQLtext += ",tb1.H014B As tb1_H014B"
        SQLtext += ",tb1.H015B As tb1_H015B"
        SQLtext += ",tb1.H016B As tb1_H016B"
        SQLtext += ",tb1.H017 As tb1_H017"
        SQLtext += ",tb1.H018 As tb1_H018"
        SQLtext += ",tb1.H019 As tb1_H019"
        SQLtext += ",tb1.H020 As tb1_H020"
        ' H041 is selected here, after H022, but both header and rows write it after H030; only
        ' the header and the row sequence have to agree with each other.
        SQLtext += ",tb1.H022 As tb1_H022"
        SQLtext += ",tb1.H041 As tb1_H041"
        SQLtext += ",tb1.H023 As tb1_H023"
        SQLtext += ",tb1.H024 As tb1_H024"
        SQLtext += ",tb1.H025 As tb1_H025"
        SQLtext += ",tb1.H026 As tb1_H026"
        SQLtext += ",tb1.H023A As tb1_H023A"
        SQLtext += ",tb1.H024A As tb1_H024A"
        SQLtext += ",tb1.H025A As tb1_H025A"
        SQLtext += ",tb1.H026A As tb1_H026A"
        SQLtext += ",tb1.H023B As tb1_H023B"
        SQLtext += ",tb1.H024B As tb1_H024B"
        SQLtext += ",tb1.H025B As tb1_H025B"
        SQLtext += ",tb1.H026B As tb1_H026B"
        SQLtext += ",tb1.H027 As tb1_H027"
        SQLtext += ",tb1.H028 As tb1_H028"
        SQLtext += ",tb1.H029 As tb1_H029"
        SQLtext += ",tb1.H030 As tb1_H030"
        SQLtext += ",tb1.H056 As tb1_H056"
        SQLtext += ",tb1.H057 As tb1_H057"
        SQLtext += ",tb1.H058 As tb1_H058"
        SQLtext += ",tb1.H059 As tb1_H059"
        SQLtext += ",tb1.H060 As tb1_H060"
        SQLtext += ",tb1.H071 As tb1_H071"
        SQLtext += ",tb1.H078 As tb1_H078"
        SQLtext += ",tb1.H079 As tb1_H079"
        SQLtext += ",tb1.H080 As tb1_H080"
        SQLtext += ",tb1.H081 As tb1_H081"
        SQLtext += ",tb1.H088 As tb1_H088"
        SQLtext += ",tb1.H089 As tb1_H089"
        SQLtext += ",tb1.H090 As tb1_H090"
        SQLtext += ",tb1.H081A As tb1_H081A"
        SQLtext += ",tb1.H088A As tb1_H088A"
        SQLtext += ",tb1.H089A As tb1_H089A"
        SQLtext += ",tb1.H090A As tb1_H090A"
        SQLtext += ",tb1.H081B As tb1_H081B"
        SQLtext += ",tb1.H088B As tb1_H088B"
        SQLtext += ",tb1.H089B As tb1_H089B"
        SQLtext += ",tb1.H090B As tb1_H090B"
        SQLtext += ",tb1.H091 As tb1_H091"
        SQLtext += ",tb1.H092 As tb1_H092"
        SQLtext += ",tb1.H092A As tb1_H092A"
        SQLtext += ",tb1.H092B As tb1_H092B"
        SQLtext += ",tb1.H093 As tb1_H093"
        SQLtext += ",tb1.H094 As tb1_H094"
        SQLtext += ",tb1.H095 As tb1_H095"
        SQLtext += ",tb1.H095A As tb1_H095A"
        SQLtext += ",tb1.H095B As tb1_H095B"
        SQLtext += ",tb1.H096 As tb1_H096"
        SQLtext += ",tb1.H097 As tb1_H097"
        SQLtext += ",tb1.H098 As tb1_H098"
        SQLtext += ",tb1.H098A As tb1_H098A"
        SQLtext += ",tb1.H098B As tb1_H098B"
        SQLtext += ",tb1.H099 As tb1_H099"
        SQLtext += ",tb1.H100 As tb1_H100"
        SQLtext += ",tb1.A111 As tb1_A111"
        SQLtext += ",tb1.A112 As tb1_A112"
        SQLtext += ",tb1.A112A As tb1_A112A"
        SQLtext += ",tb1.A112B As tb1_A112B"
        SQLtext += ",tb1.A113 As tb1_A113"
        SQLtext += ",tb1.A114 As tb1_A114"
        SQLtext += ",tb1.A115 As tb1_A115"
        SQLtext += ",tb1.A115A As tb1_A115A"
        SQLtext += ",tb1.A115B As tb1_A115B"
        SQLtext += ",tb1.A116 As tb1_A116"
        SQLtext += ",tb1.A117 As tb1_A117"
        SQLtext += ",tb1.A118 As tb1_A118"
        SQLtext += ",tb1.A118A As tb1_A118A"
        SQLtext += ",tb1.A118B As tb1_A118B"
        SQLtext += ",tb1.A119 As tb1_A119"
        SQLtext += ",tb1.A120 As tb1_A120"
        ' The alias tb1 is the name the where clause and the correlated subquery below refer to.
        SQLtext += " from 様式2H As tb1 "


        ' The year goes in as a quoted literal with each single quote doubled, so a quote in the
        ' value cannot end the literal early; for example 2020 becomes '2020'.
        SQLtext += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the prefecture text into a number before it is embedded: "01" gives 1, "13x"
        ' gives 13, and non-numeric text such as "abc" gives 0.
        SQLtext += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL as a literal, so the database picks the branch: with g選択=0
        ' and insurer "005" the text reads ((0=0 and tb1.保険者番号=5) or (0=1 and ...)), which matches
        ' one insurer. Any value other than 0 or 1 makes both branches false, so no rows return
        ' and the file is deleted.
        SQLtext += "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        ' With g選択=1 a row is kept only if the master row for the same prefecture and insurer has
        ' SEL=1. When no master row exists, the subquery yields NULL, the comparison is not true,
        ' and the row is dropped.
        SQLtext += "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' The sort fixes the line order of the CSV: by year, then by prefecture, then by insurer.
        SQLtext += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基21CSV出力 = False

        '-------------------------------------------------------------------------------------------
        Dim fEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Code page 932 is the Windows Japanese encoding. Append False overwrites any existing
        ' file at pPATH. Because the open sits before the Try, a failure here propagates without
        ' the method-name prefix and skips the Finally cleanup.
        OS = New StreamWriter(pPATH, False, fEncode)
        writeFlag = True
        Try
            '-----------------------------------
            '   csvファイル ヘッダー作成
            '-----------------------------------
            CSVﾃﾞｰﾀ = ""
            ' Header cells are all quoted. Their count and order must match the fields appended
            ' per row below, since nothing else ties a header to its value. The third and fourth
            ' headers label the insurer number and the name looked up from the master.
            CSVﾃﾞｰﾀ &= """" & "年度" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "都道府県番号" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "市町村番号" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "市町村名" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#011" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#012" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#013" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#014" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#015" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#016" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#013A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#014A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#015A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#016A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#013B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#014B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#015B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#016B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#017" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#018" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#019" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#020" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#022" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#023" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#024" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#025" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#026" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#023A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#024A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#025A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#026A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#023B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#024B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#025B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#026B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#027" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#028" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#029" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#030" & """"
            'install
            CSVﾃﾞｰﾀ &= "," & """" & "#041" & """"
            'end
            CSVﾃﾞｰﾀ &= "," & """" & "#056" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#057" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#058" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#059" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#060" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#071" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#078" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#079" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#080" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#081" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#088" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#089" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#090" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#081A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#088A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#089A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#090A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#081B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#088B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#089B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#090B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#091" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#092" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#092A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#092B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#093" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#094" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#095" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#095A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#095B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#096" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#097" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#098" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#098A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#098B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#099" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#100" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#111" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#112" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#112A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#112B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#113" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#114" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#115" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#115A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#115B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#116" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#117" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#118" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#118A" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#118B" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#119" & """"
            CSVﾃﾞｰﾀ &= "," & """" & "#120" & """"
            ' The header is written before the query runs, so even a failed query leaves a
            ' header-only file, which Finally then removes.
            OS.WriteLine(CSVﾃﾞｰﾀ)

            ' OUTCNT counts data lines only, not the header. Resetting it here lets Finally see 0
            ' when the query returns nothing.
            OUTCNT = 0
            '-----------------------------------
            '   対象データ Ｒ読込 csvファイル出力
            '-----------------------------------
            R = DBC.ExecuteSql2(SQLtext)
            ' When there are no rows, the loop is skipped, the file holds only the header, and
            ' Finally deletes it.
            If R.HasRows = True Then
                ' Each pass advances one row, and the loop ends as soon as Read returns False.
                Do Until R.Read <> True
                    Dim wDate As Date = CDate(R("tb1_年度"))
                    CSVﾃﾞｰﾀ = ""
                    ' The year is the only quoted value besides the name. It is written as the
                    ' text GetWareki2 returns for the "ggJJ年度" pattern.
                    CSVﾃﾞｰﾀ &= """" & GetWareki2(CStr(R("tb1_年度")), "ggJJ年度") & """" '年度
                    ' Prefecture and insurer numbers are written unquoted and zero-padded: 1
                    ' becomes 01 and 7 becomes 007. A value with more digits keeps all of them, so
                    ' 1234 stays 1234.
                    CSVﾃﾞｰﾀ &= "," & Val(R("tb1_都道府県番号")).ToString("00")
                    CSVﾃﾞｰﾀ &= "," & Val(R("tb1_保険者番号")).ToString("000")
                    ' The name comes from a separate Refer call for each row, keyed on that row's
                    ' prefecture and insurer numbers, and is wrapped in double quotes.
                    CSVﾃﾞｰﾀ &= "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & R("tb1_都道府県番号") & " AND " & "HCD" & "=" & R("tb1_保険者番号")) & """" '市町村名
                    ' The remaining values are appended unquoted, in exactly the order of the
                    ' header cells from #011 onward.
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H011")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H012")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H013")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H014")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H015")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H016")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H013A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H014A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H015A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H016A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H013B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H014B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H015B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H016B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H017")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H018")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H019")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H020")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H022")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H023")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H024")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H025")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H026")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H023A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H024A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H025A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H026A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H023B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H024B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H025B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H026B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H027")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H028")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H029")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H030")
                    'install
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H041")
                    'end
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H056")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H057")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H058")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H059")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H060")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H071")
                    ' Fix drops the fraction toward zero, so 12.7 becomes 12 and -3.5 becomes -3.
                    ' Only H078, H079, H080, H088, H089 and H090 are truncated this way; all other
                    ' values are written as the reader returns them.
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H078"))
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H079"))
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H080"))
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H081")
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H088"))
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H089"))
                    CSVﾃﾞｰﾀ &= "," & Fix(R("tb1_H090"))
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H081A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H088A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H089A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H090A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H081B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H088B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H089B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H090B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H091")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H092")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H092A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H092B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H093")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H094")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H095")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H095A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H095B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H096")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H097")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H098")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H098A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H098B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H099")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_H100")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A111")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A112")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A112A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A112B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A113")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A114")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A115")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A115A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A115B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A116")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A117")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A118")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A118A")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A118B")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A119")
                    CSVﾃﾞｰﾀ &= "," & R("tb1_A120")

                    ' The assembled line passes through CNM_CUT before it is written, and only
                    ' then is it counted in OUTCNT.
                    OS.WriteLine(CNM_CUT(CSVﾃﾞｰﾀ))
                    '  csv
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered text to the file. writeFlag is cleared only after
            ' Close returns, so a failure inside Close still leaves it True for Finally to handle.
            OS.Close()
            writeFlag = False
        Catch ex As Exception
            ' Any error from the header, the query or a row is rethrown with the method name
            ' prefixed and the original kept as the inner exception. Finally still runs before the
            ' caller sees it, so the partial file is gone by then.
            Throw New Exception("基21CSV出力 " & ex.Message, ex)
        Finally
            ' writeFlag is still True here only when an exception interrupted the write. The
            ' writer is closed so that its file handle is released before the delete below.
            If writeFlag = True Then
                OS.Close()
            End If
            ' A header-only file is deleted, and so is any file whose write did not complete.
            ' Because the open overwrote any earlier file, no file is left at pPATH in
            ' either case.
            If (writeFlag = True Or OUTCNT = 0) Then
                ' A file is deleted only if it exists, so the cleanup does the same thing whether
                ' or not the open created one.
                If System.IO.File.Exists(pPATH) = True Then
                    System.IO.File.Delete(pPATH)
                End If
            Else
                ' CHKCNT grows only when the write succeeded with at least one row. Nothing here
                ' resets it, so it sums rows across successive calls.
                CHKCNT += OUTCNT
            End If
            ' R is still Nothing when the error happened before ExecuteSql2 returned, which is why
            ' it is checked before disposal.
            If R IsNot Nothing Then
                R.Dispose()
            End If
        End Try
        '==============================================================================================================

        基21CSV出力 = True

    End Function

End Class
