' Exports rows of the 様式24HF2 table for one year and prefecture to a CSV file, either for a single
' insurer or for every insurer flagged with SEL=1 in 保険者マスタ. 基25F2CSV出力 builds one SELECT, writes
' a quoted header line, then reads the result forward and writes one line per row: formatted key
' columns, the insurer name from Refer, then each value column in a fixed order. It shares the
' class counters OUTCNT and CHKCNT with the rest of CSVCLASS. OUTCNT is reset and counted here and
' decides whether the finished file is kept, and CHKCNT gains the count of every kept file.
Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.Text
Imports System.Math

Partial Public Class CSVCLASS

    '*******************************************************************************
    '　機能： 基25F2　のCSVファイル出力
    '
    '　引数： （INP）pPATH       :フルパス
    '        ：（INP）pﾈﾝﾄﾞ        :年度
    '　　　　：（INP）g選択         :0-選択出力 1-全件出力　を示す
    '　　　　：（INP）pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ         :
    '　　　　：（INP）pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ         :
    '
    '　戻値：True-正常終了、False-エラー終了
    '
    '　備考：
    '
    '*******************************************************************************
    Public Function 基25F2CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        ' RS starts as Nothing so that Finally disposes it only when ExecuteSql2 actually returned
        ' a reader.
        Dim RS As OdbcDataReader = Nothing
        Dim SQL As String = ""
        ' strOUT is reused for every row and cleared at the start of each iteration before the
        ' line is assembled.
        Dim strOUT As String = ""
        ' bolOpen records whether inpFILE still needs closing. It is set once the writer opens and
        ' cleared after the normal Close, so Finally closes the writer only on an exception path.
        Dim bolOpen As Boolean = False

        'SELECT

        SQL = "select "
        ' Every selected column gets an alias prefixed with tb1_, and the data loop reads fields
        ' by those aliases, so a renamed alias must be renamed in the loop as well.
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' The value columns from here to A446 follow the same order as the header labels and the
        ' data loop, position by position (A411, #411, tb1_A411). Insert or remove a column at the
        ' same position in all three lists, or values shift under the wrong headings. The order is
        ' not numeric: A411 precedes A014.
        SQL += ",tb1.A411 As tb1_A411"
        SQL += ",tb1.A412 As tb1_A412"
        SQL += ",tb1.A413 As tb1_A413"
        SQL += ",tb1.A014 As tb1_A014"
        SQL += ",tb1.A015 As tb1_A015"
        SQL += ",tb1.A016 As tb1_A016"
        SQL += ",tb1.A024 As tb1_A024"
        SQL += ",tb1.A025 As tb1_A025"
        SQL += ",tb1.A026 As tb1_A026"
        SQL += ",tb1.A284 As tb1_A284"
        SQL += ",tb1.A285 As tb1_A285"
        SQL += ",tb1.A286 As tb1_A286"
        SQL += ",tb1.A164 As tb1_A164"
        SQL += ",tb1.A165 As tb1_A165"
        SQL += ",tb1.A166 As tb1_A166"
        SQL += ",tb1.A174 As tb1_A174"
        SQL += ",tb1.A175 As tb1_A175"
        SQL += ",tb1.A176 As tb1_A176"
        SQL += ",tb1.A294 As tb1_A294"
        SQL += ",tb1.A295 As tb1_A295"
        SQL += ",tb1.A296 As tb1_A296"
        SQL += ",tb1.A421 As tb1_A421"
        SQL += ",tb1.A422 As tb1_A422"
        SQL += ",tb1.A423 As tb1_A423"
        SQL += ",tb1.A034 As tb1_A034"
        SQL += ",tb1.A035 As tb1_A035"
        SQL += ",tb1.A036 As tb1_A036"
        SQL += ",tb1.A044 As tb1_A044"
        SQL += ",tb1.A045 As tb1_A045"
        SQL += ",tb1.A046 As tb1_A046"
        SQL += ",tb1.A184 As tb1_A184"
        SQL += ",tb1.A185 As tb1_A185"
        SQL += ",tb1.A186 As tb1_A186"
        SQL += ",tb1.A194 As tb1_A194"
        SQL += ",tb1.A195 As tb1_A195"
        SQL += ",tb1.A196 As tb1_A196"
        SQL += ",tb1.A431 As tb1_A431"
        SQL += ",tb1.A432 As tb1_A432"
        SQL += ",tb1.A433 As tb1_A433"
        SQL += ",tb1.A054 As tb1_A054"
        SQL += ",tb1.A056 As tb1_A056"
        SQL += ",tb1.A441 As tb1_A441"
        SQL += ",tb1.A442 As tb1_A442"
        SQL += ",tb1.A443 As tb1_A443"
        SQL += ",tb1.A114 As tb1_A114"
        SQL += ",tb1.A115 As tb1_A115"
        SQL += ",tb1.A116 As tb1_A116"
        SQL += ",tb1.A124 As tb1_A124"
        SQL += ",tb1.A125 As tb1_A125"
        SQL += ",tb1.A126 As tb1_A126"
        SQL += ",tb1.A304 As tb1_A304"
        SQL += ",tb1.A305 As tb1_A305"
        SQL += ",tb1.A306 As tb1_A306"
        SQL += ",tb1.A204 As tb1_A204"
        SQL += ",tb1.A205 As tb1_A205"
        SQL += ",tb1.A206 As tb1_A206"
        SQL += ",tb1.A214 As tb1_A214"
        SQL += ",tb1.A215 As tb1_A215"
        SQL += ",tb1.A216 As tb1_A216"
        SQL += ",tb1.A314 As tb1_A314"
        SQL += ",tb1.A315 As tb1_A315"
        SQL += ",tb1.A316 As tb1_A316"
        SQL += ",tb1.A451 As tb1_A451"
        SQL += ",tb1.A452 As tb1_A452"
        SQL += ",tb1.A453 As tb1_A453"
        SQL += ",tb1.A134 As tb1_A134"
        SQL += ",tb1.A135 As tb1_A135"
        SQL += ",tb1.A136 As tb1_A136"
        SQL += ",tb1.A144 As tb1_A144"
        SQL += ",tb1.A145 As tb1_A145"
        SQL += ",tb1.A146 As tb1_A146"
        SQL += ",tb1.A224 As tb1_A224"
        SQL += ",tb1.A225 As tb1_A225"
        SQL += ",tb1.A226 As tb1_A226"
        SQL += ",tb1.A234 As tb1_A234"
        SQL += ",tb1.A235 As tb1_A235"
        SQL += ",tb1.A236 As tb1_A236"
        SQL += ",tb1.A461 As tb1_A461"
        SQL += ",tb1.A462 As tb1_A462"
        SQL += ",tb1.A463 As tb1_A463"
        SQL += ",tb1.A154 As tb1_A154"
        SQL += ",tb1.A156 As tb1_A156"
        SQL += ",tb1.A471 As tb1_A471"
        SQL += ",tb1.A472 As tb1_A472"
        SQL += ",tb1.A473 As tb1_A473"
        SQL += ",tb1.A064 As tb1_A064"
        SQL += ",tb1.A065 As tb1_A065"
        SQL += ",tb1.A066 As tb1_A066"
        SQL += ",tb1.A074 As tb1_A074"
        SQL += ",tb1.A075 As tb1_A075"
        SQL += ",tb1.A076 As tb1_A076"
        SQL += ",tb1.A324 As tb1_A324"
        SQL += ",tb1.A325 As tb1_A325"
        SQL += ",tb1.A326 As tb1_A326"
        SQL += ",tb1.A244 As tb1_A244"
        SQL += ",tb1.A245 As tb1_A245"
        SQL += ",tb1.A246 As tb1_A246"
        SQL += ",tb1.A254 As tb1_A254"
        SQL += ",tb1.A255 As tb1_A255"
        SQL += ",tb1.A256 As tb1_A256"
        SQL += ",tb1.A334 As tb1_A334"
        SQL += ",tb1.A335 As tb1_A335"
        SQL += ",tb1.A336 As tb1_A336"
        SQL += ",tb1.A481 As tb1_A481"
        SQL += ",tb1.A482 As tb1_A482"
        SQL += ",tb1.A483 As tb1_A483"
        SQL += ",tb1.A084 As tb1_A084"
        SQL += ",tb1.A085 As tb1_A085"
        SQL += ",tb1.A086 As tb1_A086"
        SQL += ",tb1.A094 As tb1_A094"
        SQL += ",tb1.A095 As tb1_A095"
        SQL += ",tb1.A096 As tb1_A096"
        SQL += ",tb1.A264 As tb1_A264"
        SQL += ",tb1.A265 As tb1_A265"
        SQL += ",tb1.A266 As tb1_A266"
        SQL += ",tb1.A274 As tb1_A274"
        SQL += ",tb1.A275 As tb1_A275"
        SQL += ",tb1.A276 As tb1_A276"
        SQL += ",tb1.A491 As tb1_A491"
        SQL += ",tb1.A492 As tb1_A492"
        SQL += ",tb1.A493 As tb1_A493"
        SQL += ",tb1.A104 As tb1_A104"
        SQL += ",tb1.A106 As tb1_A106"
        SQL += ",tb1.A501 As tb1_A501"
        SQL += ",tb1.A502 As tb1_A502"
        SQL += ",tb1.A503 As tb1_A503"
        SQL += ",tb1.A344 As tb1_A344"
        SQL += ",tb1.A345 As tb1_A345"
        SQL += ",tb1.A346 As tb1_A346"
        SQL += ",tb1.A354 As tb1_A354"
        SQL += ",tb1.A355 As tb1_A355"
        SQL += ",tb1.A356 As tb1_A356"
        SQL += ",tb1.A364 As tb1_A364"
        SQL += ",tb1.A365 As tb1_A365"
        SQL += ",tb1.A366 As tb1_A366"
        SQL += ",tb1.A374 As tb1_A374"
        SQL += ",tb1.A375 As tb1_A375"
        SQL += ",tb1.A376 As tb1_A376"
        SQL += ",tb1.A384 As tb1_A384"
        SQL += ",tb1.A385 As tb1_A385"
        SQL += ",tb1.A386 As tb1_A386"
        SQL += ",tb1.A394 As tb1_A394"
        SQL += ",tb1.A395 As tb1_A395"
        SQL += ",tb1.A396 As tb1_A396"
        SQL += ",tb1.A511 As tb1_A511"
        SQL += ",tb1.A512 As tb1_A512"
        SQL += ",tb1.A513 As tb1_A513"
        SQL += ",tb1.A404 As tb1_A404"
        SQL += ",tb1.A405 As tb1_A405"
        SQL += ",tb1.A406 As tb1_A406"
        SQL += ",tb1.A414 As tb1_A414"
        SQL += ",tb1.A415 As tb1_A415"
        SQL += ",tb1.A416 As tb1_A416"
        SQL += ",tb1.A424 As tb1_A424"
        SQL += ",tb1.A425 As tb1_A425"
        SQL += ",tb1.A426 As tb1_A426"
        SQL += ",tb1.A434 As tb1_A434"
        SQL += ",tb1.A435 As tb1_A435"
        SQL += ",tb1.A436 As tb1_A436"
        SQL += ",tb1.A521 As tb1_A521"
        SQL += ",tb1.A522 As tb1_A522"
        SQL += ",tb1.A523 As tb1_A523"
        SQL += ",tb1.A444 As tb1_A444"
        SQL += ",tb1.A446 As tb1_A446"
        ' The tb1 alias is also what the correlated subquery in the WHERE clause uses to reach the
        ' current row's prefecture and insurer numbers.
        SQL += " from 様式24HF2 As tb1 "

        '//抽出条件
        SQL += " where "
        ' g選択 is spliced in as a literal, so the database sees constant tests. With 0 the filter
        ' reads (0=0 and 保険者番号=n) or (0=1 and ...), which keeps one insurer. With 1 it keeps every
        ' insurer of the prefecture whose 保険者マスタ row has SEL=1, and an insurer without a master
        ' row yields NULL and drops out. Any other value keeps nothing. The year is quoted, with
        ' single quotes doubled. The prefecture and insurer numbers go through Val, so "13" gives
        ' 13, "13a" gives 13 and "" gives 0.
        SQL += "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                "   and   (" & _
                "(" & g選択 & "=0" & _
                "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" & _
                "  or  " & _
                "(" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)" & _
                ") "

        ' Sorting by year, prefecture and insurer fixes the line order of the file. With g選択=1 the
        ' selected insurers therefore appear in ascending number.
        SQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基25F2CSV出力 = False
        ' Code page 932 is Shift_JIS. Every line is encoded with it, including the Japanese header
        ' labels and the insurer names.
        Dim W_ENC As Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so any existing file at pPATH is overwritten. The writer opens before
        ' Try, so a failure to open propagates unchanged, without the message prefix, the OUTCNT
        ' reset or the Finally cleanup.
        Dim inpFILE As New StreamWriter(pPATH, False, W_ENC)
        bolOpen = True
        Try

            ' The header is assembled and written before the query runs. An empty result therefore
            ' still leaves a header-only file until Finally deletes it.
            Dim WK_HEAD As String = ""
            ' Four key labels come first and are followed by one #nnn label per value column. The
            ' third and fourth labels head the insurer number and the name looked up from 保険者マスタ.
            WK_HEAD += """年度"""
            WK_HEAD += ",""都道府県番号"""
            WK_HEAD += ",""市町村番号"""
            WK_HEAD += ",""市町村名"""
            WK_HEAD += ",""#411"""
            WK_HEAD += ",""#412"""
            WK_HEAD += ",""#413"""
            WK_HEAD += ",""#014"""
            WK_HEAD += ",""#015"""
            WK_HEAD += ",""#016"""
            WK_HEAD += ",""#024"""
            WK_HEAD += ",""#025"""
            WK_HEAD += ",""#026"""
            WK_HEAD += ",""#284"""
            WK_HEAD += ",""#285"""
            WK_HEAD += ",""#286"""
            WK_HEAD += ",""#164"""
            WK_HEAD += ",""#165"""
            WK_HEAD += ",""#166"""
            WK_HEAD += ",""#174"""
            WK_HEAD += ",""#175"""
            WK_HEAD += ",""#176"""
            WK_HEAD += ",""#294"""
            WK_HEAD += ",""#295"""
            WK_HEAD += ",""#296"""
            WK_HEAD += ",""#421"""
            WK_HEAD += ",""#422"""
            WK_HEAD += ",""#423"""
            WK_HEAD += ",""#034"""
            WK_HEAD += ",""#035"""
            WK_HEAD += ",""#036"""
            WK_HEAD += ",""#044"""
            WK_HEAD += ",""#045"""
            WK_HEAD += ",""#046"""
            WK_HEAD += ",""#184"""
            WK_HEAD += ",""#185"""
            WK_HEAD += ",""#186"""
            WK_HEAD += ",""#194"""
            WK_HEAD += ",""#195"""
            WK_HEAD += ",""#196"""
            WK_HEAD += ",""#431"""
            WK_HEAD += ",""#432"""
            WK_HEAD += ",""#433"""
            WK_HEAD += ",""#054"""
            WK_HEAD += ",""#056"""
            WK_HEAD += ",""#441"""
            WK_HEAD += ",""#442"""
            WK_HEAD += ",""#443"""
            WK_HEAD += ",""#114"""
            WK_HEAD += ",""#115"""
            WK_HEAD += ",""#116"""
            WK_HEAD += ",""#124"""
            WK_HEAD += ",""#125"""
            WK_HEAD += ",""#126"""
            WK_HEAD += ",""#304"""
            WK_HEAD += ",""#305"""
            WK_HEAD += ",""#306"""
            WK_HEAD += ",""#204"""
            WK_HEAD += ",""#205"""
            WK_HEAD += ",""#206"""
            WK_HEAD += ",""#214"""
            WK_HEAD += ",""#215"""
            WK_HEAD += ",""#216"""
            WK_HEAD += ",""#314"""
            WK_HEAD += ",""#315"""
            WK_HEAD += ",""#316"""
            WK_HEAD += ",""#451"""
            WK_HEAD += ",""#452"""
            WK_HEAD += ",""#453"""
            WK_HEAD += ",""#134"""
            WK_HEAD += ",""#135"""
            WK_HEAD += ",""#136"""
            WK_HEAD += ",""#144"""
            WK_HEAD += ",""#145"""
            WK_HEAD += ",""#146"""
            WK_HEAD += ",""#224"""
            WK_HEAD += ",""#225"""
            WK_HEAD += ",""#226"""
            WK_HEAD += ",""#234"""
            WK_HEAD += ",""#235"""
            WK_HEAD += ",""#236"""
            WK_HEAD += ",""#461"""
            WK_HEAD += ",""#462"""
            WK_HEAD += ",""#463"""
            WK_HEAD += ",""#154"""
            WK_HEAD += ",""#156"""
            WK_HEAD += ",""#471"""
            WK_HEAD += ",""#472"""
            WK_HEAD += ",""#473"""
            WK_HEAD += ",""#064"""
            WK_HEAD += ",""#065"""
            WK_HEAD += ",""#066"""
            WK_HEAD += ",""#074"""
            WK_HEAD += ",""#075"""
            WK_HEAD += ",""#076"""
            WK_HEAD += ",""#324"""
            WK_HEAD += ",""#325"""
            WK_HEAD += ",""#326"""
            WK_HEAD += ",""#244"""
            WK_HEAD += ",""#245"""
            WK_HEAD += ",""#246"""
            WK_HEAD += ",""#254"""
            WK_HEAD += ",""#255"""
            WK_HEAD += ",""#256"""
            WK_HEAD += ",""#334"""
            WK_HEAD += ",""#335"""
            WK_HEAD += ",""#336"""
            WK_HEAD += ",""#481"""
            WK_HEAD += ",""#482"""
            WK_HEAD += ",""#483"""
            WK_HEAD += ",""#084"""
            WK_HEAD += ",""#085"""
            WK_HEAD += ",""#086"""
            WK_HEAD += ",""#094"""
            WK_HEAD += ",""#095"""
            WK_HEAD += ",""#096"""
            WK_HEAD += ",""#264"""
            WK_HEAD += ",""#265"""
            WK_HEAD += ",""#266"""
            WK_HEAD += ",""#274"""
            WK_HEAD += ",""#275"""
            WK_HEAD += ",""#276"""
            WK_HEAD += ",""#491"""
            WK_HEAD += ",""#492"""
            WK_HEAD += ",""#493"""
            WK_HEAD += ",""#104"""
            WK_HEAD += ",""#106"""
            WK_HEAD += ",""#501"""
            WK_HEAD += ",""#502"""
            WK_HEAD += ",""#503"""
            WK_HEAD += ",""#344"""
            WK_HEAD += ",""#345"""
            WK_HEAD += ",""#346"""
            WK_HEAD += ",""#354"""
            WK_HEAD += ",""#355"""
            WK_HEAD += ",""#356"""
            WK_HEAD += ",""#364"""
            WK_HEAD += ",""#365"""
            WK_HEAD += ",""#366"""
            WK_HEAD += ",""#374"""
            WK_HEAD += ",""#375"""
            WK_HEAD += ",""#376"""
            WK_HEAD += ",""#384"""
            WK_HEAD += ",""#385"""
            WK_HEAD += ",""#386"""
            WK_HEAD += ",""#394"""
            WK_HEAD += ",""#395"""
            WK_HEAD += ",""#396"""
            WK_HEAD += ",""#511"""
            WK_HEAD += ",""#512"""
            WK_HEAD += ",""#513"""
            WK_HEAD += ",""#404"""
            WK_HEAD += ",""#405"""
            WK_HEAD += ",""#406"""
            WK_HEAD += ",""#414"""
            WK_HEAD += ",""#415"""
            WK_HEAD += ",""#416"""
            WK_HEAD += ",""#424"""
            WK_HEAD += ",""#425"""
            WK_HEAD += ",""#426"""
            WK_HEAD += ",""#434"""
            WK_HEAD += ",""#435"""
            WK_HEAD += ",""#436"""
            WK_HEAD += ",""#521"""
            WK_HEAD += ",""#522"""
            WK_HEAD += ",""#523"""
            WK_HEAD += ",""#444"""
            WK_HEAD += ",""#446"""

            ' The header is written with the same WriteLine call as the data lines, so all lines
            ' share the writer's newline.
            inpFILE.WriteLine(WK_HEAD)

            ' OUTCNT is reset before the query so that a count left over from an earlier export
            ' cannot stop Finally from deleting this file when no rows arrive.
            OUTCNT = 0
            ' The reader returned by DBC.ExecuteSql2 is read forward once, and Finally disposes
            ' it.
            RS = DBC.ExecuteSql2(SQL)
            ' With no rows the loop is skipped, OUTCNT stays 0, and Finally deletes the
            ' header-only file.
            If RS.HasRows Then
                ' Each Read moves to the next row in ORDER BY order, and each row yields exactly
                ' one CSV line.
                While RS.Read
                    Dim W_DATE As Date = RS("tb1_年度")

                    strOUT = ""
                    ' The year column goes through GetWareki2 with the pattern ggJJ年度, and the
                    ' result is wrapped in double quotes as a text field.
                    strOUT += """" & GetWareki2(RS("tb1_年度"), "ggJJ年度") & """" '処理年月

                    ' Val followed by ToString("00") pads the prefecture to two digits and leaves
                    ' it unquoted: 1 becomes 01, and 13 stays 13.
                    strOUT += "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to at least three digits: 7 becomes 007, 123
                    ' stays 123, and 1234 prints as 1234.
                    strOUT += "," & Val(RS("tb1_保険者番号")).ToString("000")
                    ' The name is looked up in 保険者マスタ per row, using the row's raw prefecture and
                    ' insurer numbers as TCD and HCD rather than the padded text. The result is
                    ' wrapped in double quotes.
                    strOUT += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & RS("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS("tb1_保険者番号")) & """"

                    ' Value columns are appended unquoted, each after a comma, in the same order
                    ' as the SELECT list and the header labels, so each data line has as many
                    ' fields as the header.
                    strOUT += "," & RS("tb1_A411")
                    strOUT += "," & RS("tb1_A412")
                    strOUT += "," & RS("tb1_A413")
                    strOUT += "," & RS("tb1_A014")
                    strOUT += "," & RS("tb1_A015")
                    strOUT += "," & RS("tb1_A016")
                    strOUT += "," & RS("tb1_A024")
                    strOUT += "," & RS("tb1_A025")
                    strOUT += "," & RS("tb1_A026")
                    strOUT += "," & RS("tb1_A284")
                    strOUT += "," & RS("tb1_A285")
                    strOUT += "," & RS("tb1_A286")
                    strOUT += "," & RS("tb1_A164")
                    strOUT += "," & RS("tb1_A165")
                    strOUT += "," & RS("tb1_A166")
                    strOUT += "," & RS("tb1_A174")
                    strOUT += "," & RS("tb1_A175")
                    strOUT += "," & RS("tb1_A176")
                    strOUT += "," & RS("tb1_A294")
                    strOUT += "," & RS("tb1_A295")
                    strOUT += "," & RS("tb1_A296")
                    strOUT += "," & RS("tb1_A421")
                    strOUT += "," & RS("tb1_A422")
                    strOUT += "," & RS("tb1_A423")
                    strOUT += "," & RS("tb1_A034")
                    strOUT += "," & RS("tb1_A035")
                    strOUT += "," & RS("tb1_A036")
                    strOUT += "," & RS("tb1_A044")
                    strOUT += "," & RS("tb1_A045")
                    strOUT += "," & RS("tb1_A046")
                    strOUT += "," & RS("tb1_A184")
                    strOUT += "," & RS("tb1_A185")
                    strOUT += "," & RS("tb1_A186")
                    strOUT += "," & RS("tb1_A194")
                    strOUT += "," & RS("tb1_A195")
                    strOUT += "," & RS("tb1_A196")
                    strOUT += "," & RS("tb1_A431")
                    strOUT += "," & RS("tb1_A432")
                    strOUT += "," & RS("tb1_A433")
                    strOUT += "," & RS("tb1_A054")
                    strOUT += "," & RS("tb1_A056")
                    strOUT += "," & RS("tb1_A441")
                    strOUT += "," & RS("tb1_A442")
                    strOUT += "," & RS("tb1_A443")
                    strOUT += "," & RS("tb1_A114")
                    strOUT += "," & RS("tb1_A115")
                    strOUT += "," & RS("tb1_A116")
                    strOUT += "," & RS("tb1_A124")
                    strOUT += "," & RS("tb1_A125")
                    strOUT += "," & RS("tb1_A126")
                    strOUT += "," & RS("tb1_A304")
                    strOUT += "," & RS("tb1_A305")
                    strOUT += "," & RS("tb1_A306")
                    strOUT += "," & RS("tb1_A204")
                    strOUT += "," & RS("tb1_A205")
                    strOUT += "," & RS("tb1_A206")
                    strOUT += "," & RS("tb1_A214")
                    strOUT += "," & RS("tb1_A215")
                    strOUT += "," & RS("tb1_A216")
                    strOUT += "," & RS("tb1_A314")
                    strOUT += "," & RS("tb1_A315")
                    strOUT += "," & RS("tb1_A316")
                    strOUT += "," & RS("tb1_A451")
                    strOUT += "," & RS("tb1_A452")
                    strOUT += "," & RS("tb1_A453")
                    strOUT += "," & RS("tb1_A134")
                    strOUT += "," & RS("tb1_A135")
                    strOUT += "," & RS("tb1_A136")
                    strOUT += "," & RS("tb1_A144")
                    strOUT += "," & RS("tb1_A145")
                    strOUT += "," & RS("tb1_A146")
                    strOUT += "," & RS("tb1_A224")
                    strOUT += "," & RS("tb1_A225")
                    strOUT += "," & RS("tb1_A226")
                    strOUT += "," & RS("tb1_A234")
                    strOUT += "," & RS("tb1_A235")
                    strOUT += "," & RS("tb1_A236")
                    strOUT += "," & RS("tb1_A461")
                    strOUT += "," & RS("tb1_A462")
                    strOUT += "," & RS("tb1_A463")
                    strOUT += "," & RS("tb1_A154")
                    strOUT += "," & RS("tb1_A156")
                    strOUT += "," & RS("tb1_A471")
                    strOUT += "," & RS("tb1_A472")
                    strOUT += "," & RS("tb1_A473")
                    strOUT += "," & RS("tb1_A064")
                    strOUT += "," & RS("tb1_A065")
                    strOUT += "," & RS("tb1_A066")
                    strOUT += "," & RS("tb1_A074")
                    strOUT += "," & RS("tb1_A075")
                    strOUT += "," & RS("tb1_A076")
                    strOUT += "," & RS("tb1_A324")
                    strOUT += "," & RS("tb1_A325")
                    strOUT += "," & RS("tb1_A326")
                    strOUT += "," & RS("tb1_A244")
                    strOUT += "," & RS("tb1_A245")
                    strOUT += "," & RS("tb1_A246")
                    strOUT += "," & RS("tb1_A254")
                    strOUT += "," & RS("tb1_A255")
                    strOUT += "," & RS("tb1_A256")
                    strOUT += "," & RS("tb1_A334")
                    strOUT += "," & RS("tb1_A335")
                    strOUT += "," & RS("tb1_A336")
                    strOUT += "," & RS("tb1_A481")
                    strOUT += "," & RS("tb1_A482")
                    strOUT += "," & RS("tb1_A483")
                    strOUT += "," & RS("tb1_A084")
                    strOUT += "," & RS("tb1_A085")
                    strOUT += "," & RS("tb1_A086")
                    strOUT += "," & RS("tb1_A094")
                    strOUT += "," & RS("tb1_A095")
                    strOUT += "," & RS("tb1_A096")
                    strOUT += "," & RS("tb1_A264")
                    strOUT += "," & RS("tb1_A265")
                    strOUT += "," & RS("tb1_A266")
                    strOUT += "," & RS("tb1_A274")
                    strOUT += "," & RS("tb1_A275")
                    strOUT += "," & RS("tb1_A276")
                    strOUT += "," & RS("tb1_A491")
                    strOUT += "," & RS("tb1_A492")
                    strOUT += "," & RS("tb1_A493")
                    strOUT += "," & RS("tb1_A104")
                    strOUT += "," & RS("tb1_A106")
                    strOUT += "," & RS("tb1_A501")
                    strOUT += "," & RS("tb1_A502")
                    strOUT += "," & RS("tb1_A503")
                    strOUT += "," & RS("tb1_A344")
                    strOUT += "," & RS("tb1_A345")
                    strOUT += "," & RS("tb1_A346")
                    strOUT += "," & RS("tb1_A354")
                    strOUT += "," & RS("tb1_A355")
                    strOUT += "," & RS("tb1_A356")
                    strOUT += "," & RS("tb1_A364")
                    strOUT += "," & RS("tb1_A365")
                    strOUT += "," & RS("tb1_A366")
                    strOUT += "," & RS("tb1_A374")
                    strOUT += "," & RS("tb1_A375")
                    strOUT += "," & RS("tb1_A376")
                    strOUT += "," & RS("tb1_A384")
                    strOUT += "," & RS("tb1_A385")
                    strOUT += "," & RS("tb1_A386")
                    strOUT += "," & RS("tb1_A394")
                    strOUT += "," & RS("tb1_A395")
                    strOUT += "," & RS("tb1_A396")
                    strOUT += "," & RS("tb1_A511")
                    strOUT += "," & RS("tb1_A512")
                    strOUT += "," & RS("tb1_A513")
                    strOUT += "," & RS("tb1_A404")
                    strOUT += "," & RS("tb1_A405")
                    strOUT += "," & RS("tb1_A406")
                    strOUT += "," & RS("tb1_A414")
                    strOUT += "," & RS("tb1_A415")
                    strOUT += "," & RS("tb1_A416")
                    strOUT += "," & RS("tb1_A424")
                    strOUT += "," & RS("tb1_A425")
                    strOUT += "," & RS("tb1_A426")
                    strOUT += "," & RS("tb1_A434")
                    strOUT += "," & RS("tb1_A435")
                    strOUT += "," & RS("tb1_A436")
                    strOUT += "," & RS("tb1_A521")
                    strOUT += "," & RS("tb1_A522")
                    strOUT += "," & RS("tb1_A523")
                    strOUT += "," & RS("tb1_A444")
                    strOUT += "," & RS("tb1_A446")

                    ' The assembled line passes through CNM_CUT before it is written. OUTCNT
                    ' advances only after WriteLine has returned.
                    inpFILE.WriteLine(CNM_CUT(strOUT))

                    ' OUTCNT counts data lines only, not the header. Finally uses it to choose
                    ' between deleting the file and adding to CHKCNT.
                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' Closing here flushes the buffered lines to disk before Finally checks OUTCNT.
            ' Clearing bolOpen stops Finally from closing the writer a second time.
            inpFILE.Close()
            bolOpen = False

        Catch ex As Exception
            OUTCNT = 0
            ' The rethrown exception adds the function name as a message prefix and keeps the
            ' original as InnerException. A failed run therefore surfaces as this exception, not
            ' as a False return.
            Throw New Exception("基25F2CSV出力 " & ex.Message, ex)
        Finally
            ' On an error path the writer is still open. Closing it here releases the file handle
            ' before the existence check and delete below.
            If bolOpen Then inpFILE.Close()
            ' This also runs when an exception was thrown. The file is removed when no data line
            ' was counted; Catch sets OUTCNT to 0, so a run that fails after some lines removes its
            ' partial file too and adds nothing to CHKCNT.
            If OUTCNT = 0 And (IO.File.Exists(pPATH)) Then
                IO.File.Delete(pPATH)
            Else
                ' CHKCNT is only ever added to here, never reset, so it accumulates the data-line
                ' counts of successive calls.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' RS is still Nothing when the header write or ExecuteSql2 failed before a reader was
            ' returned. Otherwise disposing it closes the reader.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        基25F2CSV出力 = True
        ' True is returned whenever no exception escaped, including the zero-row case in which the
        ' file has already been deleted. A caller that needs to know whether a file was kept must
        ' check OUTCNT.
        Exit Function
    End Function

End Class
