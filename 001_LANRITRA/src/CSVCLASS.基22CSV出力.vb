' Exports one year's rows of the 様式22H table to a Shift_JIS CSV file, for one prefecture and
' either a single insurer or every insurer flagged in 保険者マスタ. 基22CSV出力 builds a SELECT, writes a
' quoted header line, then reads the rows and writes one CSV line per row. Each line starts with
' four key columns: the year passed through GetWareki2, the two numbers zero-padded, and the
' insurer name looked up with Refer. The item columns follow. The class-level counters OUTCNT and
' CHKCNT carry the row count from the loop into the Finally block. There, a file with no data
' rows, or one cut short by an exception, is deleted, and a completed export adds its count to
' CHKCNT.
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic


Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 0 exports the insurer in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and 1 exports every insurer whose master SEL is 1.
    ''' pﾈﾝﾄﾞ is compared as a quoted string. The prefecture and insurer numbers are strings
    ''' converted with Val. When the function returns it returns True, and any failure reaches the
    ''' caller as an exception.
    ''' </summary>
    Public Function 基22CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RtnSTAT As Boolean

        Dim i As Integer

        Dim WRS As odbc.OdbcDataReader
        Dim WSQLStr As String
        Dim W作成年度 As Date
        Dim WSTR As String
        Dim WVAL As String
        Dim WstrCsv As String


        WSQLStr = ""

        ' Every column gets a tb1_ alias and the reader fetches values by alias, so the SELECT
        ' order need not match the CSV column order.
        WSQLStr = "select "

        WSQLStr += " tb1.年度 As tb1_年度"
        WSQLStr += ",tb1.都道府県番号 As tb1_都道府県番号"
        WSQLStr += ",tb1.保険者番号 As tb1_保険者番号"

        WSQLStr += ",tb1.H011 As tb1_H011"
        WSQLStr += ",tb1.H012 As tb1_H012"
        WSQLStr += ",tb1.H013 As tb1_H013"
        WSQLStr += ",tb1.H014 As tb1_H014"
        WSQLStr += ",tb1.H015 As tb1_H015"
        WSQLStr += ",tb1.H016 As tb1_H016"
        WSQLStr += ",tb1.H013A As tb1_H013A"
        WSQLStr += ",tb1.H014A As tb1_H014A"
        WSQLStr += ",tb1.H015A As tb1_H015A"
        WSQLStr += ",tb1.H016A As tb1_H016A"
        WSQLStr += ",tb1.H013B As tb1_H013B"
        WSQLStr += ",tb1.H014B As tb1_H014B"
        WSQLStr += ",tb1.H015B As tb1_H015B"
        WSQLStr += ",tb1.H016B As tb1_H016B"
        WSQLStr += ",tb1.H017 As tb1_H017"
        WSQLStr += ",tb1.H018 As tb1_H018"
        WSQLStr += ",tb1.H019 As tb1_H019"
        WSQLStr += ",tb1.H020 As tb1_H020"
        WSQLStr += ",tb1.H022 As tb1_H022"
        WSQLStr += ",tb1.H041 As tb1_H041"
        WSQLStr += ",tb1.H023 As tb1_H023"
        WSQLStr += ",tb1.H024 As tb1_H024"
        WSQLStr += ",tb1.H025 As tb1_H025"
        WSQLStr += ",tb1.H026 As tb1_H026"
        WSQLStr += ",tb1.H023A As tb1_H023A"
        WSQLStr += ",tb1.H024A As tb1_H024A"
        WSQLStr += ",tb1.H025A As tb1_H025A"
        WSQLStr += ",tb1.H026A As tb1_H026A"
        WSQLStr += ",tb1.H023B As tb1_H023B"
        WSQLStr += ",tb1.H024B As tb1_H024B"
        WSQLStr += ",tb1.H025B As tb1_H025B"
        WSQLStr += ",tb1.H026B As tb1_H026B"
        WSQLStr += ",tb1.H027 As tb1_H027"
        WSQLStr += ",tb1.H028 As tb1_H028"
        WSQLStr += ",tb1.H029 As tb1_H029"
        WSQLStr += ",tb1.H030 As tb1_H030"
        WSQLStr += ",tb1.H056 As tb1_H056"
        WSQLStr += ",tb1.H057 As tb1_H057"
        WSQLStr += ",tb1.H058 As tb1_H058"
        WSQLStr += ",tb1.H059 As tb1_H059"
        WSQLStr += ",tb1.H060 As tb1_H060"
        WSQLStr += ",tb1.H071 As tb1_H071"
        WSQLStr += ",tb1.H078 As tb1_H078"
        WSQLStr += ",tb1.H079 As tb1_H079"
        WSQLStr += ",tb1.H080 As tb1_H080"
        WSQLStr += ",tb1.H081 As tb1_H081"
        WSQLStr += ",tb1.H088 As tb1_H088"
        WSQLStr += ",tb1.H089 As tb1_H089"
        WSQLStr += ",tb1.H090 As tb1_H090"
        WSQLStr += ",tb1.H081A As tb1_H081A"
        WSQLStr += ",tb1.H088A As tb1_H088A"
        WSQLStr += ",tb1.H089A As tb1_H089A"
        WSQLStr += ",tb1.H090A As tb1_H090A"
        WSQLStr += ",tb1.H081B As tb1_H081B"
        WSQLStr += ",tb1.H088B As tb1_H088B"
        WSQLStr += ",tb1.H089B As tb1_H089B"
        WSQLStr += ",tb1.H090B As tb1_H090B"
        WSQLStr += ",tb1.H091 As tb1_H091"
        WSQLStr += ",tb1.H092 As tb1_H092"
        WSQLStr += ",tb1.H092A As tb1_H092A"
        WSQLStr += ",tb1.H092B As tb1_H092B"
        WSQLStr += ",tb1.H093 As tb1_H093"
        WSQLStr += ",tb1.H094 As tb1_H094"
        WSQLStr += ",tb1.H095 As tb1_H095"
        WSQLStr += ",tb1.H095A As tb1_H095A"
        WSQLStr += ",tb1.H095B As tb1_H095B"
        WSQLStr += ",tb1.H096 As tb1_H096"
        WSQLStr += ",tb1.H097 As tb1_H097"
        WSQLStr += ",tb1.H098 As tb1_H098"
        WSQLStr += ",tb1.H098A As tb1_H098A"
        WSQLStr += ",tb1.H098B As tb1_H098B"
        WSQLStr += ",tb1.H099 As tb1_H099"
        WSQLStr += ",tb1.H100 As tb1_H100"
        WSQLStr += ",tb1.A111 As tb1_A111"
        WSQLStr += ",tb1.A112 As tb1_A112"
        WSQLStr += ",tb1.A112A As tb1_A112A"
        WSQLStr += ",tb1.A112B As tb1_A112B"
        WSQLStr += ",tb1.A113 As tb1_A113"
        WSQLStr += ",tb1.A114 As tb1_A114"
        WSQLStr += ",tb1.A115 As tb1_A115"
        WSQLStr += ",tb1.A115A As tb1_A115A"
        WSQLStr += ",tb1.A115B As tb1_A115B"
        WSQLStr += ",tb1.A116 As tb1_A116"
        WSQLStr += ",tb1.A117 As tb1_A117"
        WSQLStr += ",tb1.A118 As tb1_A118"
        WSQLStr += ",tb1.A118A As tb1_A118A"
        WSQLStr += ",tb1.A118B As tb1_A118B"
        WSQLStr += ",tb1.A119 As tb1_A119"
        WSQLStr += ",tb1.A120 As tb1_A120"

        WSQLStr += " from 様式22H As tb1 "
        ' g選択 is pasted in as a literal, so the database evaluates the branch. With g選択=1 and
        ' prefecture "13" the clause reads "((1=0 and tb1.保険者番号=…) or (1=1 and (select SEL
        ' …)=1))", so only insurers whose master row has SEL=1 pass. Any g選択 other than 0 or 1
        ' matches nothing, which leads to a deleted, header-only file. Val turns non-numeric text
        ' into 0. Quotes in the year are doubled to stay inside the literal.
        WSQLStr += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "  " & " and " & "  " & "tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & "  " & " and " & "  " & "((" & g選択 & "=0" & "  " & " and " & "  " & "tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & "" & ")" & " " & " or " & " " & "(" & g選択 & "=1" & " and " & "  " & "(select SEL from 保険者マスタ where TCD=tb1.都道府県番号" & "  " & " and " & "  " & "HCD=tb1.保険者番号)=1))" & " "

        ' Rows come out grouped by year, then prefecture, then insurer number, and the file keeps
        ' that order.
        WSQLStr += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        'CSV出力処理

        RtnSTAT = False

        Dim WSTREAM As StreamWriter
        Dim WENC As System.Text.Encoding
        Dim WCSVFILE As String
        Dim WcsvSTR As String
        Dim FileOverWriteMode As Boolean
        Dim exist_flg As Boolean

        WCSVFILE = pPATH

        'SJIS
        WENC = System.Text.Encoding.GetEncoding(932)
        'CSVファイルオープン
        WSTREAM = New StreamWriter(WCSVFILE, False, WENC)

        ' True means the stream is still open. Only the normal path clears it, so the Finally
        ' block can tell a completed export from an exception.
        exist_flg = True


        Try

            'CSVヘッダー出力
            'CSV１行目(タイトル行)の作成
            Dim WcsvHead As String

            WcsvHead = ""

            ' Four key columns come first, then the item columns in the same order the row loop
            ' appends them. #041 sits after #030 here, not where H041 appears in the SELECT, and
            ' the loop writes H041 in that same place. A new column must be added at the same
            ' position in both the header and the row.
            WcsvHead += """" & "年度" & """"
            WcsvHead += "," & """" & "都道府県番号" & """"
            WcsvHead += "," & """" & "市町村番号" & """"
            WcsvHead += "," & """" & "市町村名" & """"

            WcsvHead += "," & """" & "#011" & """"
            WcsvHead += "," & """" & "#012" & """"
            WcsvHead += "," & """" & "#013" & """"
            WcsvHead += "," & """" & "#014" & """"
            WcsvHead += "," & """" & "#015" & """"
            WcsvHead += "," & """" & "#016" & """"
            WcsvHead += "," & """" & "#013A" & """"
            WcsvHead += "," & """" & "#014A" & """"
            WcsvHead += "," & """" & "#015A" & """"
            WcsvHead += "," & """" & "#016A" & """"
            WcsvHead += "," & """" & "#013B" & """"
            WcsvHead += "," & """" & "#014B" & """"
            WcsvHead += "," & """" & "#015B" & """"
            WcsvHead += "," & """" & "#016B" & """"
            WcsvHead += "," & """" & "#017" & """"
            WcsvHead += "," & """" & "#018" & """"
            WcsvHead += "," & """" & "#019" & """"
            WcsvHead += "," & """" & "#020" & """"
            WcsvHead += "," & """" & "#022" & """"
            WcsvHead += "," & """" & "#023" & """"
            WcsvHead += "," & """" & "#024" & """"
            WcsvHead += "," & """" & "#025" & """"
            WcsvHead += "," & """" & "#026" & """"
            WcsvHead += "," & """" & "#023A" & """"
            WcsvHead += "," & """" & "#024A" & """"
            WcsvHead += "," & """" & "#025A" & """"
            WcsvHead += "," & """" & "#026A" & """"
            WcsvHead += "," & """" & "#023B" & """"
            WcsvHead += "," & """" & "#024B" & """"
            WcsvHead += "," & """" & "#025B" & """"
            WcsvHead += "," & """" & "#026B" & """"
            WcsvHead += "," & """" & "#027" & """"
            WcsvHead += "," & """" & "#028" & """"
            WcsvHead += "," & """" & "#029" & """"
            WcsvHead += "," & """" & "#030" & """"
            WcsvHead += "," & """" & "#041" & """"
            WcsvHead += "," & """" & "#056" & """"
            WcsvHead += "," & """" & "#057" & """"
            WcsvHead += "," & """" & "#058" & """"
            WcsvHead += "," & """" & "#059" & """"
            WcsvHead += "," & """" & "#060" & """"
            WcsvHead += "," & """" & "#071" & """"
            WcsvHead += "," & """" & "#078" & """"
            WcsvHead += "," & """" & "#079" & """"
            WcsvHead += "," & """" & "#080" & """"
            WcsvHead += "," & """" & "#081" & """"
            WcsvHead += "," & """" & "#088" & """"
            WcsvHead += "," & """" & "#089" & """"
            WcsvHead += "," & """" & "#090" & """"
            WcsvHead += "," & """" & "#081A" & """"
            WcsvHead += "," & """" & "#088A" & """"
            WcsvHead += "," & """" & "#089A" & """"
            WcsvHead += "," & """" & "#090A" & """"
            WcsvHead += "," & """" & "#081B" & """"
            WcsvHead += "," & """" & "#088B" & """"
            WcsvHead += "," & """" & "#089B" & """"
            WcsvHead += "," & """" & "#090B" & """"
            WcsvHead += "," & """" & "#091" & """"
            WcsvHead += "," & """" & "#092" & """"
            WcsvHead += "," & """" & "#092A" & """"
            WcsvHead += "," & """" & "#092B" & """"
            WcsvHead += "," & """" & "#093" & """"
            WcsvHead += "," & """" & "#094" & """"
            WcsvHead += "," & """" & "#095" & """"
            WcsvHead += "," & """" & "#095A" & """"
            WcsvHead += "," & """" & "#095B" & """"
            WcsvHead += "," & """" & "#096" & """"
            WcsvHead += "," & """" & "#097" & """"
            WcsvHead += "," & """" & "#098" & """"
            WcsvHead += "," & """" & "#098A" & """"
            WcsvHead += "," & """" & "#098B" & """"
            WcsvHead += "," & """" & "#099" & """"
            WcsvHead += "," & """" & "#100" & """"
            WcsvHead += "," & """" & "#111" & """"
            WcsvHead += "," & """" & "#112" & """"
            WcsvHead += "," & """" & "#112A" & """"
            WcsvHead += "," & """" & "#112B" & """"
            WcsvHead += "," & """" & "#113" & """"
            WcsvHead += "," & """" & "#114" & """"
            WcsvHead += "," & """" & "#115" & """"
            WcsvHead += "," & """" & "#115A" & """"
            WcsvHead += "," & """" & "#115B" & """"
            WcsvHead += "," & """" & "#116" & """"
            WcsvHead += "," & """" & "#117" & """"
            WcsvHead += "," & """" & "#118" & """"
            WcsvHead += "," & """" & "#118A" & """"
            WcsvHead += "," & """" & "#118B" & """"
            WcsvHead += "," & """" & "#119" & """"
            WcsvHead += "," & """" & "#120" & """"

            'CSVファイル項目行の書込
            WSTREAM.WriteLine(WcsvHead)

            ' OUTCNT counts data lines only, not the header. The Finally block reads it to decide
            ' whether to keep the file.
            OUTCNT = 0

            WRS = DBC.ExecuteSql2(WSQLStr)


            ' With no rows the loop is skipped and OUTCNT stays 0, so the Finally block deletes
            ' the file that holds only the header.
            If WRS.HasRows() Then

                '基22データ(１年度分) CSVデータ行作成
                While WRS.Read

                    W作成年度 = WRS("tb1_年度")
                    WstrCsv = ""
                    ' The year value goes through GetWareki2 with the pattern "ggJJ年度" and is
                    ' written inside double quotes.
                    WstrCsv += """" & GetWareki2(CStr(WRS("tb1_年度")), "ggJJ年度") & """"
                    ' Format pads to a fixed width without cutting longer values: prefecture 7
                    ' becomes "07", insurer 12 becomes "012", and 1234 stays "1234".
                    WstrCsv += "," & Format(Val(WRS("tb1_都道府県番号")), "00")
                    WstrCsv += "," & Format(Val(WRS("tb1_保険者番号")), "000")
                    ' The insurer name is fetched separately for each row by Refer, from
                    ' 保険者マスタ.HNM, matching TCD and HCD against this row's numbers, and is written
                    ' quoted.
                    WstrCsv += "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & WRS("tb1_都道府県番号") & " AND " & "HCD" & "=" & WRS("tb1_保険者番号")) & """"

                    ' The item values are appended unquoted, as VB's string conversion renders
                    ' them.
                    WstrCsv += "," & WRS("tb1_H011")
                    WstrCsv += "," & WRS("tb1_H012")
                    WstrCsv += "," & WRS("tb1_H013")
                    WstrCsv += "," & WRS("tb1_H014")
                    WstrCsv += "," & WRS("tb1_H015")
                    WstrCsv += "," & WRS("tb1_H016")
                    WstrCsv += "," & WRS("tb1_H013A")
                    WstrCsv += "," & WRS("tb1_H014A")
                    WstrCsv += "," & WRS("tb1_H015A")
                    WstrCsv += "," & WRS("tb1_H016A")
                    WstrCsv += "," & WRS("tb1_H013B")
                    WstrCsv += "," & WRS("tb1_H014B")
                    WstrCsv += "," & WRS("tb1_H015B")
                    WstrCsv += "," & WRS("tb1_H016B")
                    WstrCsv += "," & WRS("tb1_H017")
                    WstrCsv += "," & WRS("tb1_H018")
                    WstrCsv += "," & WRS("tb1_H019")
                    WstrCsv += "," & WRS("tb1_H020")
                    WstrCsv += "," & WRS("tb1_H022")
                    WstrCsv += "," & WRS("tb1_H023")
                    WstrCsv += "," & WRS("tb1_H024")
                    WstrCsv += "," & WRS("tb1_H025")
                    WstrCsv += "," & WRS("tb1_H026")
                    WstrCsv += "," & WRS("tb1_H023A")
                    WstrCsv += "," & WRS("tb1_H024A")
                    WstrCsv += "," & WRS("tb1_H025A")
                    WstrCsv += "," & WRS("tb1_H026A")
                    WstrCsv += "," & WRS("tb1_H023B")
                    WstrCsv += "," & WRS("tb1_H024B")
                    WstrCsv += "," & WRS("tb1_H025B")
                    WstrCsv += "," & WRS("tb1_H026B")
                    WstrCsv += "," & WRS("tb1_H027")
                    WstrCsv += "," & WRS("tb1_H028")
                    WstrCsv += "," & WRS("tb1_H029")
                    WstrCsv += "," & WRS("tb1_H030")
                    WstrCsv += "," & WRS("tb1_H041")
                    WstrCsv += "," & WRS("tb1_H056")
                    WstrCsv += "," & WRS("tb1_H057")
                    WstrCsv += "," & WRS("tb1_H058")
                    WstrCsv += "," & WRS("tb1_H059")
                    WstrCsv += "," & WRS("tb1_H060")
                    WstrCsv += "," & WRS("tb1_H071")
                    ' Fix truncates toward zero, so 12.7 becomes 12 and -3.5 becomes -3. Only
                    ' H078–H080 and H088–H090 get this. Their A/B variants and H081 are written as
                    ' stored.
                    WstrCsv += "," & Fix(WRS("tb1_H078"))
                    WstrCsv += "," & Fix(WRS("tb1_H079"))
                    WstrCsv += "," & Fix(WRS("tb1_H080"))
                    WstrCsv += "," & WRS("tb1_H081")
                    WstrCsv += "," & Fix(WRS("tb1_H088"))
                    WstrCsv += "," & Fix(WRS("tb1_H089"))
                    WstrCsv += "," & Fix(WRS("tb1_H090"))
                    WstrCsv += "," & WRS("tb1_H081A")
                    WstrCsv += "," & WRS("tb1_H088A")
                    WstrCsv += "," & WRS("tb1_H089A")
                    WstrCsv += "," & WRS("tb1_H090A")
                    WstrCsv += "," & WRS("tb1_H081B")
                    WstrCsv += "," & WRS("tb1_H088B")
                    WstrCsv += "," & WRS("tb1_H089B")
                    WstrCsv += "," & WRS("tb1_H090B")
                    WstrCsv += "," & WRS("tb1_H091")
                    WstrCsv += "," & WRS("tb1_H092")
                    WstrCsv += "," & WRS("tb1_H092A")
                    WstrCsv += "," & WRS("tb1_H092B")
                    WstrCsv += "," & WRS("tb1_H093")
                    WstrCsv += "," & WRS("tb1_H094")
                    WstrCsv += "," & WRS("tb1_H095")
                    WstrCsv += "," & WRS("tb1_H095A")
                    WstrCsv += "," & WRS("tb1_H095B")
                    WstrCsv += "," & WRS("tb1_H096")
                    WstrCsv += "," & WRS("tb1_H097")
                    WstrCsv += "," & WRS("tb1_H098")
                    WstrCsv += "," & WRS("tb1_H098A")
                    WstrCsv += "," & WRS("tb1_H098B")
                    WstrCsv += "," & WRS("tb1_H099")
                    WstrCsv += "," & WRS("tb1_H100")
                    WstrCsv += "," & WRS("tb1_A111")
                    WstrCsv += "," & WRS("tb1_A112")
                    WstrCsv += "," & WRS("tb1_A112A")
                    WstrCsv += "," & WRS("tb1_A112B")
                    WstrCsv += "," & WRS("tb1_A113")
                    WstrCsv += "," & WRS("tb1_A114")
                    WstrCsv += "," & WRS("tb1_A115")
                    WstrCsv += "," & WRS("tb1_A115A")
                    WstrCsv += "," & WRS("tb1_A115B")
                    WstrCsv += "," & WRS("tb1_A116")
                    WstrCsv += "," & WRS("tb1_A117")
                    WstrCsv += "," & WRS("tb1_A118")
                    WstrCsv += "," & WRS("tb1_A118A")
                    WstrCsv += "," & WRS("tb1_A118B")
                    WstrCsv += "," & WRS("tb1_A119")
                    WstrCsv += "," & WRS("tb1_A120")

                    ' Each finished line passes through CNM_CUT before it is written. OUTCNT is
                    ' increased only after WriteLine returns, so a failing write is not counted.
                    WSTREAM.WriteLine(CNM_CUT(WstrCsv))
                    OUTCNT = OUTCNT + 1


                End While
            End If

            'CSVファイルクローズ
            WSTREAM.Close()
            ' This is cleared only after Close succeeds, so a close failure still counts as an
            ' interrupted export and the file is deleted.
            exist_flg = False

        Catch ex As Exception
            ' The exception is wrapped with the method name in front of its message, and the
            ' original is kept as InnerException. The Finally block still runs before it
            ' propagates.
            Throw New Exception("基22CSV出力 " & ex.Message, ex)
        Finally

            'CSVファイルクローズ
            If exist_flg Then
                ' On the exception path the stream is closed here, which releases the file handle
                ' before File.Delete below.
                WSTREAM.Close()
            End If

            ' A file with only a header, or one cut short by an exception, is removed. File.Exists
            ' guards the case where the file is already gone.
            If (OUTCNT = 0 Or exist_flg) And System.IO.File.Exists(WCSVFILE) Then
                System.IO.File.Delete(WCSVFILE)
            ElseIf Not exist_flg Then
                ' CHKCNT grows across calls, and only when an export finished and wrote at least
                ' one data row.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' WRS is still Nothing if the exception happened before ExecuteSql2 returned a reader.
            If WRS IsNot Nothing Then
                WRS.Dispose()
            End If

        End Try

        ' This line is reached only when nothing was thrown, so the function never returns False.
        RtnSTAT = True

        Return RtnSTAT

    End Function

End Class
