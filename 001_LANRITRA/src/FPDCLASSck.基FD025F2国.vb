' Exports one CSV line per insurer for a given year and prefecture. It reads form-24HF2 rows from
' the 様式24HF2 table, restricted to insurers flagged 集計SEL01=1 in 県集計保険者, and writes them in
' Shift_JIS to pPATH. For each row it swaps in the old insurer code from 保険者マスタ when one is
' registered. It formats year, prefecture and insurer as fixed-width codes and then appends the
' selected columns in SELECT order. It relies on the class members DBC, OUTCNT, CHKCNT, Refer and
' CNM_CUT. It leaves no file behind when nothing was written.
Imports System.IO
Imports System.Text
Imports CHKIB.Cls_Tools
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 様式3-5F2ck
    ''' </summary>
    Public Function 基FD025F2国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' The reader is declared before the Try and starts as Nothing, so the Finally block can
        ' tell whether ExecuteSql2 ever returned a reader before disposing it.
        Dim dr As OdbcDataReader = Nothing
        ' The query is built as one plain string. Only the year and prefecture parameters are
        ' spliced in, each after its own sanitising step further down.
        Dim SSQL As String = ""
        ' pOUT holds one output line at a time. It is cleared at the start of every row, so no
        ' text carries over between insurers.
        Dim pOUT As String = ""
        ' pFIL is True while the StreamWriter is open and not yet closed by the normal path.
        ' Finally reads it to avoid closing twice.
        Dim pFIL As Boolean = False
        ' The aliases all carry a tb1_ prefix, and the loop reads them back by those exact names.
        ' Renaming or dropping a column here without changing the matching dr("tb1_...") line
        ' makes the read fail at run time.
        SSQL = "select "
        ' Year, prefecture and insurer number come first. Only the prefecture and insurer number
        ' are written to the file, as the first code fields; the year field in the output comes
        ' from pﾈﾝﾄﾞ instead.
        SSQL &= " tb1.年度 As tb1_年度"
        SSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' The SELECT order matches the order in which the loop appends fields. The CSV column
        ' positions are therefore fixed by the order of the pOUT lines, not by the query.
        SSQL &= ",tb1.A411 As tb1_A411"
        SSQL &= ",tb1.A412 As tb1_A412"
        SSQL &= ",tb1.A413 As tb1_A413"
        SSQL &= ",tb1.A014 As tb1_A014"
        SSQL &= ",tb1.A015 As tb1_A015"
        SSQL &= ",tb1.A016 As tb1_A016"
        SSQL &= ",tb1.A024 As tb1_A024"
        SSQL &= ",tb1.A025 As tb1_A025"
        SSQL &= ",tb1.A026 As tb1_A026"
        SSQL &= ",tb1.A284 As tb1_A284"
        SSQL &= ",tb1.A285 As tb1_A285"
        SSQL &= ",tb1.A286 As tb1_A286"
        SSQL &= ",tb1.A164 As tb1_A164"
        SSQL &= ",tb1.A165 As tb1_A165"
        SSQL &= ",tb1.A166 As tb1_A166"
        SSQL &= ",tb1.A174 As tb1_A174"
        SSQL &= ",tb1.A175 As tb1_A175"
        SSQL &= ",tb1.A176 As tb1_A176"
        SSQL &= ",tb1.A294 As tb1_A294"
        SSQL &= ",tb1.A295 As tb1_A295"
        SSQL &= ",tb1.A296 As tb1_A296"
        SSQL &= ",tb1.A421 As tb1_A421"
        SSQL &= ",tb1.A422 As tb1_A422"
        SSQL &= ",tb1.A423 As tb1_A423"
        SSQL &= ",tb1.A034 As tb1_A034"
        SSQL &= ",tb1.A035 As tb1_A035"
        SSQL &= ",tb1.A036 As tb1_A036"
        SSQL &= ",tb1.A044 As tb1_A044"
        SSQL &= ",tb1.A045 As tb1_A045"
        SSQL &= ",tb1.A046 As tb1_A046"
        SSQL &= ",tb1.A184 As tb1_A184"
        SSQL &= ",tb1.A185 As tb1_A185"
        SSQL &= ",tb1.A186 As tb1_A186"
        SSQL &= ",tb1.A194 As tb1_A194"
        SSQL &= ",tb1.A195 As tb1_A195"
        SSQL &= ",tb1.A196 As tb1_A196"
        SSQL &= ",tb1.A431 As tb1_A431"
        SSQL &= ",tb1.A432 As tb1_A432"
        SSQL &= ",tb1.A433 As tb1_A433"
        ' Most groups have three columns ending in 4, 5 and 6. Some groups, such as A054/A056,
        ' have only the 4 and 6 members, and each A4x1–A4x3 or A5x1–A5x3 trio sits between groups.
        ' The output keeps the same irregular layout.
        SSQL &= ",tb1.A054 As tb1_A054"
        SSQL &= ",tb1.A056 As tb1_A056"
        SSQL &= ",tb1.A441 As tb1_A441"
        SSQL &= ",tb1.A442 As tb1_A442"
        SSQL &= ",tb1.A443 As tb1_A443"
        SSQL &= ",tb1.A114 As tb1_A114"
        SSQL &= ",tb1.A115 As tb1_A115"
        SSQL &= ",tb1.A116 As tb1_A116"
        SSQL &= ",tb1.A124 As tb1_A124"
        SSQL &= ",tb1.A125 As tb1_A125"
        SSQL &= ",tb1.A126 As tb1_A126"
        SSQL &= ",tb1.A304 As tb1_A304"
        SSQL &= ",tb1.A305 As tb1_A305"
        SSQL &= ",tb1.A306 As tb1_A306"
        SSQL &= ",tb1.A204 As tb1_A204"
        SSQL &= ",tb1.A205 As tb1_A205"
        SSQL &= ",tb1.A206 As tb1_A206"
        SSQL &= ",tb1.A214 As tb1_A214"
        SSQL &= ",tb1.A215 As tb1_A215"
        SSQL &= ",tb1.A216 As tb1_A216"
        SSQL &= ",tb1.A314 As tb1_A314"
        SSQL &= ",tb1.A315 As tb1_A315"
        SSQL &= ",tb1.A316 As tb1_A316"
        SSQL &= ",tb1.A451 As tb1_A451"
        SSQL &= ",tb1.A452 As tb1_A452"
        SSQL &= ",tb1.A453 As tb1_A453"
        SSQL &= ",tb1.A134 As tb1_A134"
        SSQL &= ",tb1.A135 As tb1_A135"
        SSQL &= ",tb1.A136 As tb1_A136"
        SSQL &= ",tb1.A144 As tb1_A144"
        SSQL &= ",tb1.A145 As tb1_A145"
        SSQL &= ",tb1.A146 As tb1_A146"
        SSQL &= ",tb1.A224 As tb1_A224"
        SSQL &= ",tb1.A225 As tb1_A225"
        SSQL &= ",tb1.A226 As tb1_A226"
        SSQL &= ",tb1.A234 As tb1_A234"
        SSQL &= ",tb1.A235 As tb1_A235"
        SSQL &= ",tb1.A236 As tb1_A236"
        SSQL &= ",tb1.A461 As tb1_A461"
        SSQL &= ",tb1.A462 As tb1_A462"
        SSQL &= ",tb1.A463 As tb1_A463"
        SSQL &= ",tb1.A154 As tb1_A154"
        SSQL &= ",tb1.A156 As tb1_A156"
        SSQL &= ",tb1.A471 As tb1_A471"
        SSQL &= ",tb1.A472 As tb1_A472"
        SSQL &= ",tb1.A473 As tb1_A473"
        SSQL &= ",tb1.A064 As tb1_A064"
        SSQL &= ",tb1.A065 As tb1_A065"
        SSQL &= ",tb1.A066 As tb1_A066"
        SSQL &= ",tb1.A074 As tb1_A074"
        SSQL &= ",tb1.A075 As tb1_A075"
        SSQL &= ",tb1.A076 As tb1_A076"
        SSQL &= ",tb1.A324 As tb1_A324"
        SSQL &= ",tb1.A325 As tb1_A325"
        SSQL &= ",tb1.A326 As tb1_A326"
        SSQL &= ",tb1.A244 As tb1_A244"
        SSQL &= ",tb1.A245 As tb1_A245"
        SSQL &= ",tb1.A246 As tb1_A246"
        SSQL &= ",tb1.A254 As tb1_A254"
        SSQL &= ",tb1.A255 As tb1_A255"
        SSQL &= ",tb1.A256 As tb1_A256"
        SSQL &= ",tb1.A334 As tb1_A334"
        SSQL &= ",tb1.A335 As tb1_A335"
        SSQL &= ",tb1.A336 As tb1_A336"
        SSQL &= ",tb1.A481 As tb1_A481"
        SSQL &= ",tb1.A482 As tb1_A482"
        SSQL &= ",tb1.A483 As tb1_A483"
        SSQL &= ",tb1.A084 As tb1_A084"
        SSQL &= ",tb1.A085 As tb1_A085"
        SSQL &= ",tb1.A086 As tb1_A086"
        SSQL &= ",tb1.A094 As tb1_A094"
        SSQL &= ",tb1.A095 As tb1_A095"
        SSQL &= ",tb1.A096 As tb1_A096"
        SSQL &= ",tb1.A264 As tb1_A264"
        SSQL &= ",tb1.A265 As tb1_A265"
        SSQL &= ",tb1.A266 As tb1_A266"
        SSQL &= ",tb1.A274 As tb1_A274"
        SSQL &= ",tb1.A275 As tb1_A275"
        SSQL &= ",tb1.A276 As tb1_A276"
        SSQL &= ",tb1.A491 As tb1_A491"
        SSQL &= ",tb1.A492 As tb1_A492"
        SSQL &= ",tb1.A493 As tb1_A493"
        SSQL &= ",tb1.A104 As tb1_A104"
        SSQL &= ",tb1.A106 As tb1_A106"
        SSQL &= ",tb1.A501 As tb1_A501"
        SSQL &= ",tb1.A502 As tb1_A502"
        SSQL &= ",tb1.A503 As tb1_A503"
        SSQL &= ",tb1.A344 As tb1_A344"
        SSQL &= ",tb1.A345 As tb1_A345"
        SSQL &= ",tb1.A346 As tb1_A346"
        SSQL &= ",tb1.A354 As tb1_A354"
        SSQL &= ",tb1.A355 As tb1_A355"
        SSQL &= ",tb1.A356 As tb1_A356"
        SSQL &= ",tb1.A364 As tb1_A364"
        SSQL &= ",tb1.A365 As tb1_A365"
        SSQL &= ",tb1.A366 As tb1_A366"
        SSQL &= ",tb1.A374 As tb1_A374"
        SSQL &= ",tb1.A375 As tb1_A375"
        SSQL &= ",tb1.A376 As tb1_A376"
        SSQL &= ",tb1.A384 As tb1_A384"
        SSQL &= ",tb1.A385 As tb1_A385"
        SSQL &= ",tb1.A386 As tb1_A386"
        SSQL &= ",tb1.A394 As tb1_A394"
        SSQL &= ",tb1.A395 As tb1_A395"
        SSQL &= ",tb1.A396 As tb1_A396"
        SSQL &= ",tb1.A511 As tb1_A511"
        SSQL &= ",tb1.A512 As tb1_A512"
        SSQL &= ",tb1.A513 As tb1_A513"
        SSQL &= ",tb1.A404 As tb1_A404"
        SSQL &= ",tb1.A405 As tb1_A405"
        SSQL &= ",tb1.A406 As tb1_A406"
        SSQL &= ",tb1.A414 As tb1_A414"
        SSQL &= ",tb1.A415 As tb1_A415"
        SSQL &= ",tb1.A416 As tb1_A416"
        SSQL &= ",tb1.A424 As tb1_A424"
        SSQL &= ",tb1.A425 As tb1_A425"
        SSQL &= ",tb1.A426 As tb1_A426"
        SSQL &= ",tb1.A434 As tb1_A434"
        SSQL &= ",tb1.A435 As tb1_A435"
        SSQL &= ",tb1.A436 As tb1_A436"
        SSQL &= ",tb1.A521 As tb1_A521"
        SSQL &= ",tb1.A522 As tb1_A522"
        SSQL &= ",tb1.A523 As tb1_A523"
        SSQL &= ",tb1.A444 As tb1_A444"
        SSQL &= ",tb1.A446 As tb1_A446"

        ' The inner join keeps only rows whose year and insurer number both have a partner in
        ' 県集計保険者. tb2's NENDO and HCD are the matching keys.
        SSQL &= " from 様式24HF2 As tb1 "
        ' A 様式24HF2 row with no matching 県集計保険者 entry for the same year is silently left out of
        ' the export.
        SSQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"

        ' The filters keep aggregation-selected insurers and the requested year and prefecture,
        ' and drop insurer number 0. The year is quoted text with single quotes doubled. The
        ' prefecture goes through Val, so "13" becomes 13, while a non-numeric value such as "abc"
        ' becomes 0 and only matches prefecture 0.
        SSQL &= "  where" _
                & "  DIV='K' " _
                & "  and  " _
                & " tb2.集計SEL01=1 " _
                & "  and  " _
                & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                & "  and  " _
                & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
                & "  and  " _
                & " tb1.保険者番号<>0 "

        ' Year and prefecture are fixed by the WHERE clause. In effect the sort puts the file
        ' lines in ascending insurer-number order.
        SSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基FD025F2国 = False

        ' The writer is created outside the Try. If opening pPATH throws, neither the Catch
        ' wrapper nor the Finally cleanup runs.
        Dim sw As StreamWriter
        ' Code page 932 is Shift_JIS, so the file is written in that encoding rather than UTF-8.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Passing False for append overwrites any existing file at pPATH instead of adding to it.
        sw = New System.IO.StreamWriter(pPATH, False, enc)
        ' This is set right after opening, so any exception inside the Try still leads Finally to
        ' close the file.
        pFIL = True

        ' The function returns True when it finishes and otherwise rethrows. In every case it
        ' either returns True or throws.
        Try
            ' OUTCNT is a class member shared with other exports. It is reset here so that the
            ' empty-file check and the CHKCNT total count only this call's lines.
            OUTCNT = 0

            ' ExecuteSql2 on DBC runs the query and hands back an open ODBC reader that this
            ' method consumes row by row.
            dr = DBC.ExecuteSql2(SSQL)

            ' With no rows the loop is skipped, OUTCNT stays 0, and Finally deletes the
            ' just-created file. The call still returns True.
            If dr.HasRows Then
                While dr.Read()

                    ' The string year goes through VB's implicit conversion to Date, so pﾈﾝﾄﾞ must
                    ' parse as a date. Otherwise the conversion throws on the first row and the
                    ' Catch wraps the error.
                    Dim dNENDO As Date = pﾈﾝﾄﾞ
                    ' One 保険者マスタ lookup is made per row, keyed on the row's insurer number, to
                    ' fetch that insurer's OLDHCD value.
                    Dim strHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    ' An OLDHCD of "0" is treated as "no old code", the same as an empty result.
                    If strHCD = "0" Then strHCD = ""

                    '旧保険者コードの指定があれば、置換する
                    Dim OLDHCD As String
                    ' When an old code is present it replaces the current insurer number in the
                    ' output. For example, insurer 123 with OLDHCD 45 is written as 045.
                    OLDHCD = If(strHCD <> "", strHCD, dr("tb1_保険者番号"))


                    ' Output fields are appended in SELECT order, each preceded by a comma except
                    ' the first.
                    pOUT = ""
                    ' The two-digit year is taken from the parsed date. A date in 2023 gives "yy"
                    ' = "23", Val turns that into 23, and the "00" format writes 23. A year ending
                    ' in 05 gives "05".
                    pOUT &= Val(dNENDO.ToString("yy")).ToString("00")               '処理年
                    ' The prefecture is zero-padded to two digits, so 7 becomes 07.
                    pOUT &= "," & Val(dr("tb1_都道府県番号")).ToString("00")   '都道府県番
                    ' The insurer code is zero-padded to three digits, so 45 becomes 045. A value
                    ' of 1000 or more is written in full.
                    pOUT &= "," & Val(OLDHCD).ToString("000")             '保険者番
                    ' Val turns the column into a Double, so numeric text is written as a plain
                    ' number and non-numeric text becomes 0.
                    pOUT &= "," & Val(dr("tb1_A411"))
                    pOUT &= "," & Val(dr("tb1_A412"))
                    pOUT &= "," & Val(dr("tb1_A413"))
                    pOUT &= "," & Val(dr("tb1_A014"))
                    ' The middle member of each three-column group, such as A015, is appended as
                    ' returned by the reader without Val. Its stored text or value passes through
                    ' unchanged rather than being forced to a number.
                    pOUT &= "," & dr("tb1_A015")
                    pOUT &= "," & Val(dr("tb1_A016"))
                    pOUT &= "," & Val(dr("tb1_A024"))
                    pOUT &= "," & dr("tb1_A025")
                    pOUT &= "," & Val(dr("tb1_A026"))
                    pOUT &= "," & Val(dr("tb1_A284"))
                    pOUT &= "," & dr("tb1_A285")
                    pOUT &= "," & Val(dr("tb1_A286"))
                    pOUT &= "," & Val(dr("tb1_A164"))
                    pOUT &= "," & dr("tb1_A165")
                    pOUT &= "," & Val(dr("tb1_A166"))
                    pOUT &= "," & Val(dr("tb1_A174"))
                    pOUT &= "," & dr("tb1_A175")
                    pOUT &= "," & Val(dr("tb1_A176"))
                    pOUT &= "," & Val(dr("tb1_A294"))
                    pOUT &= "," & dr("tb1_A295")
                    pOUT &= "," & Val(dr("tb1_A296"))
                    pOUT &= "," & Val(dr("tb1_A421"))
                    pOUT &= "," & Val(dr("tb1_A422"))
                    pOUT &= "," & Val(dr("tb1_A423"))
                    pOUT &= "," & Val(dr("tb1_A034"))
                    pOUT &= "," & dr("tb1_A035")
                    pOUT &= "," & Val(dr("tb1_A036"))
                    pOUT &= "," & Val(dr("tb1_A044"))
                    pOUT &= "," & dr("tb1_A045")
                    pOUT &= "," & Val(dr("tb1_A046"))
                    pOUT &= "," & Val(dr("tb1_A184"))
                    pOUT &= "," & dr("tb1_A185")
                    pOUT &= "," & Val(dr("tb1_A186"))
                    pOUT &= "," & Val(dr("tb1_A194"))
                    pOUT &= "," & dr("tb1_A195")
                    pOUT &= "," & Val(dr("tb1_A196"))
                    pOUT &= "," & Val(dr("tb1_A431"))
                    pOUT &= "," & Val(dr("tb1_A432"))
                    pOUT &= "," & Val(dr("tb1_A433"))
                    ' For two-column groups such as A054/A056, both members go through Val,
                    ' because these groups have no middle column.
                    pOUT &= "," & Val(dr("tb1_A054"))
                    pOUT &= "," & Val(dr("tb1_A056"))
                    pOUT &= "," & Val(dr("tb1_A441"))
                    pOUT &= "," & Val(dr("tb1_A442"))
                    pOUT &= "," & Val(dr("tb1_A443"))
                    pOUT &= "," & Val(dr("tb1_A114"))
                    pOUT &= "," & dr("tb1_A115")
                    pOUT &= "," & Val(dr("tb1_A116"))
                    pOUT &= "," & Val(dr("tb1_A124"))
                    pOUT &= "," & dr("tb1_A125")
                    pOUT &= "," & Val(dr("tb1_A126"))
                    pOUT &= "," & Val(dr("tb1_A304"))
                    pOUT &= "," & dr("tb1_A305")
                    pOUT &= "," & Val(dr("tb1_A306"))
                    pOUT &= "," & Val(dr("tb1_A204"))
                    pOUT &= "," & dr("tb1_A205")
                    pOUT &= "," & Val(dr("tb1_A206"))
                    pOUT &= "," & Val(dr("tb1_A214"))
                    pOUT &= "," & dr("tb1_A215")
                    pOUT &= "," & Val(dr("tb1_A216"))
                    pOUT &= "," & Val(dr("tb1_A314"))
                    pOUT &= "," & dr("tb1_A315")
                    pOUT &= "," & Val(dr("tb1_A316"))
                    pOUT &= "," & Val(dr("tb1_A451"))
                    pOUT &= "," & Val(dr("tb1_A452"))
                    pOUT &= "," & Val(dr("tb1_A453"))
                    pOUT &= "," & Val(dr("tb1_A134"))
                    pOUT &= "," & dr("tb1_A135")
                    pOUT &= "," & Val(dr("tb1_A136"))
                    pOUT &= "," & Val(dr("tb1_A144"))
                    pOUT &= "," & dr("tb1_A145")
                    pOUT &= "," & Val(dr("tb1_A146"))
                    pOUT &= "," & Val(dr("tb1_A224"))
                    pOUT &= "," & dr("tb1_A225")
                    pOUT &= "," & Val(dr("tb1_A226"))
                    pOUT &= "," & Val(dr("tb1_A234"))
                    pOUT &= "," & dr("tb1_A235")
                    pOUT &= "," & Val(dr("tb1_A236"))
                    pOUT &= "," & Val(dr("tb1_A461"))
                    pOUT &= "," & Val(dr("tb1_A462"))
                    pOUT &= "," & Val(dr("tb1_A463"))
                    pOUT &= "," & Val(dr("tb1_A154"))
                    pOUT &= "," & Val(dr("tb1_A156"))
                    pOUT &= "," & Val(dr("tb1_A471"))
                    pOUT &= "," & Val(dr("tb1_A472"))
                    pOUT &= "," & Val(dr("tb1_A473"))
                    pOUT &= "," & Val(dr("tb1_A064"))
                    pOUT &= "," & dr("tb1_A065")
                    pOUT &= "," & Val(dr("tb1_A066"))
                    pOUT &= "," & Val(dr("tb1_A074"))
                    pOUT &= "," & dr("tb1_A075")
                    pOUT &= "," & Val(dr("tb1_A076"))
                    pOUT &= "," & Val(dr("tb1_A324"))
                    pOUT &= "," & dr("tb1_A325")
                    pOUT &= "," & Val(dr("tb1_A326"))
                    pOUT &= "," & Val(dr("tb1_A244"))
                    pOUT &= "," & dr("tb1_A245")
                    pOUT &= "," & Val(dr("tb1_A246"))
                    pOUT &= "," & Val(dr("tb1_A254"))
                    pOUT &= "," & dr("tb1_A255")
                    pOUT &= "," & Val(dr("tb1_A256"))
                    pOUT &= "," & Val(dr("tb1_A334"))
                    pOUT &= "," & dr("tb1_A335")
                    pOUT &= "," & Val(dr("tb1_A336"))
                    pOUT &= "," & Val(dr("tb1_A481"))
                    pOUT &= "," & Val(dr("tb1_A482"))
                    pOUT &= "," & Val(dr("tb1_A483"))
                    pOUT &= "," & Val(dr("tb1_A084"))
                    pOUT &= "," & dr("tb1_A085")
                    pOUT &= "," & Val(dr("tb1_A086"))
                    pOUT &= "," & Val(dr("tb1_A094"))
                    pOUT &= "," & dr("tb1_A095")
                    pOUT &= "," & Val(dr("tb1_A096"))
                    pOUT &= "," & Val(dr("tb1_A264"))
                    pOUT &= "," & dr("tb1_A265")
                    pOUT &= "," & Val(dr("tb1_A266"))
                    pOUT &= "," & Val(dr("tb1_A274"))
                    pOUT &= "," & dr("tb1_A275")
                    pOUT &= "," & Val(dr("tb1_A276"))
                    pOUT &= "," & Val(dr("tb1_A491"))
                    pOUT &= "," & Val(dr("tb1_A492"))
                    pOUT &= "," & Val(dr("tb1_A493"))
                    pOUT &= "," & Val(dr("tb1_A104"))
                    pOUT &= "," & Val(dr("tb1_A106"))
                    pOUT &= "," & Val(dr("tb1_A501"))
                    pOUT &= "," & Val(dr("tb1_A502"))
                    pOUT &= "," & Val(dr("tb1_A503"))
                    pOUT &= "," & Val(dr("tb1_A344"))
                    pOUT &= "," & dr("tb1_A345")
                    pOUT &= "," & Val(dr("tb1_A346"))
                    pOUT &= "," & Val(dr("tb1_A354"))
                    pOUT &= "," & dr("tb1_A355")
                    pOUT &= "," & Val(dr("tb1_A356"))
                    pOUT &= "," & Val(dr("tb1_A364"))
                    pOUT &= "," & dr("tb1_A365")
                    pOUT &= "," & Val(dr("tb1_A366"))
                    pOUT &= "," & Val(dr("tb1_A374"))
                    pOUT &= "," & dr("tb1_A375")
                    pOUT &= "," & Val(dr("tb1_A376"))
                    pOUT &= "," & Val(dr("tb1_A384"))
                    pOUT &= "," & dr("tb1_A385")
                    pOUT &= "," & Val(dr("tb1_A386"))
                    pOUT &= "," & Val(dr("tb1_A394"))
                    pOUT &= "," & dr("tb1_A395")
                    pOUT &= "," & Val(dr("tb1_A396"))
                    pOUT &= "," & Val(dr("tb1_A511"))
                    pOUT &= "," & Val(dr("tb1_A512"))
                    pOUT &= "," & Val(dr("tb1_A513"))
                    pOUT &= "," & Val(dr("tb1_A404"))
                    pOUT &= "," & dr("tb1_A405")
                    pOUT &= "," & Val(dr("tb1_A406"))
                    pOUT &= "," & Val(dr("tb1_A414"))
                    pOUT &= "," & dr("tb1_A415")
                    pOUT &= "," & Val(dr("tb1_A416"))
                    pOUT &= "," & Val(dr("tb1_A424"))
                    pOUT &= "," & dr("tb1_A425")
                    pOUT &= "," & Val(dr("tb1_A426"))
                    pOUT &= "," & Val(dr("tb1_A434"))
                    pOUT &= "," & dr("tb1_A435")
                    pOUT &= "," & Val(dr("tb1_A436"))
                    pOUT &= "," & Val(dr("tb1_A521"))
                    pOUT &= "," & Val(dr("tb1_A522"))
                    pOUT &= "," & Val(dr("tb1_A523"))
                    pOUT &= "," & Val(dr("tb1_A444"))
                    pOUT &= "," & Val(dr("tb1_A446"))


                    ' Each finished line passes through CNM_CUT before it is written. WriteLine
                    ' adds the line terminator.
                    sw.WriteLine(CNM_CUT(pOUT))
                    ' The counter counts written lines. Finally uses it to decide whether to keep
                    ' the file and how much to add to CHKCNT.
                    OUTCNT += 1
                End While
            End If

            ' The writer is closed on the normal path so the file is flushed and released before
            ' the method returns True.
            sw.Close()
            ' Clearing the flag stops Finally from closing the writer a second time.
            pFIL = False

            基FD025F2国 = True

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name is added
            ' to the front of its message.
            Throw New Exception("基FD025F2国 " & ex.Message, ex)
        Finally
            ' This closes the writer when an exception skipped the normal close. It must come
            ' before the delete below, because the file is still held open until it is closed.
            If pFIL = True Then
                sw.Close()
            End If
            ' No lines written means the file holds nothing, so it is removed. This applies to an
            ' empty result, and also to an error raised before the first WriteLine.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                ' Lines written are added to the class-wide CHKCNT total, which accumulates across
                ' calls while OUTCNT is reset each time.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last whether the loop finished or threw. It stays Nothing if
            ' ExecuteSql2 itself failed.
            If dr IsNot Nothing Then dr.Dispose()
        End Try
    End Function

End Class
