Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Math

Partial Public Class ClsKousin
    '########################################################################################################################
    '２５歳以上４０歳未満２回目の受診
    '########################################################################################################################
    Public Function 基025F2更(ByVal gikbn1 As Integer) As Boolean

        ' For each 様式24HF2 row chosen by the filter below, this recomputes the count, sum, average
        ' and rate-weighted columns of four blocks (様式21 to 様式24). The sources are the flag
        ' tables, 様式24HF1 and 様式24HF1N, and the results are written back into that same row.
        ' gikbn1 = 0 works on a single insurer; gikbn1 = 1 works on every insurer marked in
        ' 保険者マスタ.
        Dim drSELECT As OdbcDataReader = Nothing
        基025F2更 = False

        ' The whole select statement is built in this one variable by plain concatenation and
        ' passed as a single string to db.ExecuteSql2. Every selected column gets an alias made of
        ' tb1_ or tb2_ plus its own name. The loop reads values back only through those alias
        ' strings. If an alias is renamed here and the matching drSELECT key is not, the compiler
        ' does not notice, and the run fails only when the reader is asked for a name it does not
        ' have.
        Dim strSQL As String
        ' This first fragment ends with a space after select, and every later fragment starts with
        ' its own comma. The list stays well formed only while each added column keeps that
        ' leading comma. A fragment without it would run two column expressions together, and the
        ' query would fail when executed, before any row is touched.
        strSQL = "select "
        ' tb1_PKSEQ is the only key the final UPDATE uses. Year, prefecture and insurer are read
        ' back from tb1 to build the criteria for every lookup.
        strSQL = strSQL & " tb1.PKSEQ as tb1_PKSEQ"
        strSQL = strSQL & ",tb2.PKSEQ as tb2_PKSEQ"

        strSQL = strSQL & ",tb1.年度 as tb1_年度"
        ' The where clause fixes 年度 to gﾈﾝﾄﾞ and 都道府県番号 to gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, so every returned row
        ' has the same year and prefecture. Rows can differ only in 保険者番号, and only when gikbn1 =
        ' 1 lets more than one insurer through.
        strSQL = strSQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        ' With gikbn1 = 0 this column equals gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ on every returned row. With gikbn1 = 1
        ' it is the value that tells the rows apart. It goes into every Refer2 criterion, and it
        ' is also the HCD used in the 算定省令 lookup for 省令8条.
        strSQL = strSQL & ",tb1.保険者番号 as tb1_保険者番号"
        ' The tb1 columns listed from here on are exactly the ones the UPDATE at the end of the
        ' loop assigns: 165 of them, counting 省令8条. They come in the same order, except that the
        ' UPDATE writes 省令8条 last. The names follow one scheme. In a group ending 4, 5 and 6, the
        ' columns hold a summed count, a fixed rate and a rounded weighted amount. In a group
        ' ending 1, 2 and 3, they hold a count, a sum and a rounded average.
        strSQL = strSQL & ",tb1.A411 as tb1_A411"
        strSQL = strSQL & ",tb1.A412 as tb1_A412"
        strSQL = strSQL & ",tb1.A413 as tb1_A413"
        ' A014 to A016 form the first count, rate and amount group of the 様式21 該当 side. The five
        ' groups that follow, headed by A024, A284, A164, A174 and A294, have the same shape for
        ' the other five items. All six amounts are weighted by the 該当 average A413.
        strSQL = strSQL & ",tb1.A014 as tb1_A014"
        strSQL = strSQL & ",tb1.A015 as tb1_A015"
        strSQL = strSQL & ",tb1.A016 as tb1_A016"
        strSQL = strSQL & ",tb1.A024 as tb1_A024"
        strSQL = strSQL & ",tb1.A025 as tb1_A025"
        strSQL = strSQL & ",tb1.A026 as tb1_A026"
        strSQL = strSQL & ",tb1.A284 as tb1_A284"
        strSQL = strSQL & ",tb1.A285 as tb1_A285"
        strSQL = strSQL & ",tb1.A286 as tb1_A286"
        strSQL = strSQL & ",tb1.A164 as tb1_A164"
        strSQL = strSQL & ",tb1.A165 as tb1_A165"
        strSQL = strSQL & ",tb1.A166 as tb1_A166"
        strSQL = strSQL & ",tb1.A174 as tb1_A174"
        strSQL = strSQL & ",tb1.A175 as tb1_A175"
        strSQL = strSQL & ",tb1.A176 as tb1_A176"
        strSQL = strSQL & ",tb1.A294 as tb1_A294"
        strSQL = strSQL & ",tb1.A295 as tb1_A295"
        strSQL = strSQL & ",tb1.A296 as tb1_A296"
        ' A421 to A423 open the 様式21 非該当 side: the count, sum and rounded average of the slots
        ' flagged 2 or 3. The four groups headed by A034, A044, A184 and A194 follow, and all four
        ' of their amounts are weighted by A423.
        strSQL = strSQL & ",tb1.A421 as tb1_A421"
        strSQL = strSQL & ",tb1.A422 as tb1_A422"
        strSQL = strSQL & ",tb1.A423 as tb1_A423"
        strSQL = strSQL & ",tb1.A034 as tb1_A034"
        strSQL = strSQL & ",tb1.A035 as tb1_A035"
        strSQL = strSQL & ",tb1.A036 as tb1_A036"
        strSQL = strSQL & ",tb1.A044 as tb1_A044"
        strSQL = strSQL & ",tb1.A045 as tb1_A045"
        strSQL = strSQL & ",tb1.A046 as tb1_A046"
        strSQL = strSQL & ",tb1.A184 as tb1_A184"
        strSQL = strSQL & ",tb1.A185 as tb1_A185"
        strSQL = strSQL & ",tb1.A186 as tb1_A186"
        strSQL = strSQL & ",tb1.A194 as tb1_A194"
        strSQL = strSQL & ",tb1.A195 as tb1_A195"
        strSQL = strSQL & ",tb1.A196 as tb1_A196"
        ' A431 to A433 are the 様式21 combined count, sum and average over both groups. No amount in
        ' the block is weighted by A433; it is only written back.
        strSQL = strSQL & ",tb1.A431 as tb1_A431"
        strSQL = strSQL & ",tb1.A432 as tb1_A432"
        strSQL = strSQL & ",tb1.A433 as tb1_A433"
        strSQL = strSQL & ",tb1.A054 as tb1_A054"
        ' There is no A055. A054 is a total count, and A056 is a total of amounts that were each
        ' weighted and rounded already, so no single rate sits between them.
        strSQL = strSQL & ",tb1.A056 as tb1_A056"
        ' A441 starts the 様式22 block, which has the same layout as 様式21 from A411 to A056. It
        ' holds the 該当 count, sum and average, then six amount groups, then the 非該当 count, sum and
        ' average and four amount groups. It ends with the combined count, sum and average, a
        ' total count and a total amount.
        strSQL = strSQL & ",tb1.A441 as tb1_A441"
        strSQL = strSQL & ",tb1.A442 as tb1_A442"
        strSQL = strSQL & ",tb1.A443 as tb1_A443"
        strSQL = strSQL & ",tb1.A114 as tb1_A114"
        strSQL = strSQL & ",tb1.A115 as tb1_A115"
        strSQL = strSQL & ",tb1.A116 as tb1_A116"
        strSQL = strSQL & ",tb1.A124 as tb1_A124"
        strSQL = strSQL & ",tb1.A125 as tb1_A125"
        strSQL = strSQL & ",tb1.A126 as tb1_A126"
        strSQL = strSQL & ",tb1.A304 as tb1_A304"
        strSQL = strSQL & ",tb1.A305 as tb1_A305"
        strSQL = strSQL & ",tb1.A306 as tb1_A306"
        strSQL = strSQL & ",tb1.A204 as tb1_A204"
        strSQL = strSQL & ",tb1.A205 as tb1_A205"
        strSQL = strSQL & ",tb1.A206 as tb1_A206"
        strSQL = strSQL & ",tb1.A214 as tb1_A214"
        strSQL = strSQL & ",tb1.A215 as tb1_A215"
        strSQL = strSQL & ",tb1.A216 as tb1_A216"
        strSQL = strSQL & ",tb1.A314 as tb1_A314"
        strSQL = strSQL & ",tb1.A315 as tb1_A315"
        strSQL = strSQL & ",tb1.A316 as tb1_A316"
        strSQL = strSQL & ",tb1.A451 as tb1_A451"
        strSQL = strSQL & ",tb1.A452 as tb1_A452"
        strSQL = strSQL & ",tb1.A453 as tb1_A453"
        strSQL = strSQL & ",tb1.A134 as tb1_A134"
        strSQL = strSQL & ",tb1.A135 as tb1_A135"
        strSQL = strSQL & ",tb1.A136 as tb1_A136"
        strSQL = strSQL & ",tb1.A144 as tb1_A144"
        strSQL = strSQL & ",tb1.A145 as tb1_A145"
        strSQL = strSQL & ",tb1.A146 as tb1_A146"
        strSQL = strSQL & ",tb1.A224 as tb1_A224"
        strSQL = strSQL & ",tb1.A225 as tb1_A225"
        strSQL = strSQL & ",tb1.A226 as tb1_A226"
        strSQL = strSQL & ",tb1.A234 as tb1_A234"
        strSQL = strSQL & ",tb1.A235 as tb1_A235"
        strSQL = strSQL & ",tb1.A236 as tb1_A236"
        ' A461 to A463 are the 様式22 combined figures and match A431 to A433 of 様式21.
        strSQL = strSQL & ",tb1.A461 as tb1_A461"
        strSQL = strSQL & ",tb1.A462 as tb1_A462"
        strSQL = strSQL & ",tb1.A463 as tb1_A463"
        strSQL = strSQL & ",tb1.A154 as tb1_A154"
        ' A154 and A156 close the 様式22 block as its total count and total amount. Like A054 and
        ' A056, they have no rate column between them.
        strSQL = strSQL & ",tb1.A156 as tb1_A156"
        ' A471 starts the 様式23 block, again with the same layout. Its columns lie in the ranges
        ' A064 to A106, A244 to A276, A324 to A336 and A471 to A493.
        strSQL = strSQL & ",tb1.A471 as tb1_A471"
        strSQL = strSQL & ",tb1.A472 as tb1_A472"
        strSQL = strSQL & ",tb1.A473 as tb1_A473"
        strSQL = strSQL & ",tb1.A064 as tb1_A064"
        strSQL = strSQL & ",tb1.A065 as tb1_A065"
        strSQL = strSQL & ",tb1.A066 as tb1_A066"
        strSQL = strSQL & ",tb1.A074 as tb1_A074"
        strSQL = strSQL & ",tb1.A075 as tb1_A075"
        strSQL = strSQL & ",tb1.A076 as tb1_A076"
        strSQL = strSQL & ",tb1.A324 as tb1_A324"
        strSQL = strSQL & ",tb1.A325 as tb1_A325"
        strSQL = strSQL & ",tb1.A326 as tb1_A326"
        strSQL = strSQL & ",tb1.A244 as tb1_A244"
        strSQL = strSQL & ",tb1.A245 as tb1_A245"
        strSQL = strSQL & ",tb1.A246 as tb1_A246"
        strSQL = strSQL & ",tb1.A254 as tb1_A254"
        strSQL = strSQL & ",tb1.A255 as tb1_A255"
        strSQL = strSQL & ",tb1.A256 as tb1_A256"
        strSQL = strSQL & ",tb1.A334 as tb1_A334"
        strSQL = strSQL & ",tb1.A335 as tb1_A335"
        strSQL = strSQL & ",tb1.A336 as tb1_A336"
        strSQL = strSQL & ",tb1.A481 as tb1_A481"
        strSQL = strSQL & ",tb1.A482 as tb1_A482"
        strSQL = strSQL & ",tb1.A483 as tb1_A483"
        strSQL = strSQL & ",tb1.A084 as tb1_A084"
        strSQL = strSQL & ",tb1.A085 as tb1_A085"
        strSQL = strSQL & ",tb1.A086 as tb1_A086"
        strSQL = strSQL & ",tb1.A094 as tb1_A094"
        strSQL = strSQL & ",tb1.A095 as tb1_A095"
        strSQL = strSQL & ",tb1.A096 as tb1_A096"
        strSQL = strSQL & ",tb1.A264 as tb1_A264"
        strSQL = strSQL & ",tb1.A265 as tb1_A265"
        strSQL = strSQL & ",tb1.A266 as tb1_A266"
        strSQL = strSQL & ",tb1.A274 as tb1_A274"
        strSQL = strSQL & ",tb1.A275 as tb1_A275"
        strSQL = strSQL & ",tb1.A276 as tb1_A276"
        strSQL = strSQL & ",tb1.A491 as tb1_A491"
        strSQL = strSQL & ",tb1.A492 as tb1_A492"
        strSQL = strSQL & ",tb1.A493 as tb1_A493"
        strSQL = strSQL & ",tb1.A104 as tb1_A104"
        strSQL = strSQL & ",tb1.A106 as tb1_A106"
        ' Placing 省令8条 between the 様式23 and 様式24 columns means nothing to the code below, which
        ' reads reader columns only by alias. The UPDATE names every column explicitly and sets
        ' 省令8条 last. Its value comes from a lookup in 算定省令, not from any figure computed in the
        ' loop.
        strSQL = strSQL & ",tb1.省令8条 as tb1_省令8条"
        ' A501 starts the 様式24 block, with the same layout once more. Its columns lie in A344 to
        ' A396, A404 to A436 and A501 to A523, and A444 and A446 are its totals.
        strSQL = strSQL & ",tb1.A501 as tb1_A501"
        strSQL = strSQL & ",tb1.A502 as tb1_A502"
        strSQL = strSQL & ",tb1.A503 as tb1_A503"
        strSQL = strSQL & ",tb1.A344 as tb1_A344"
        strSQL = strSQL & ",tb1.A345 as tb1_A345"
        strSQL = strSQL & ",tb1.A346 as tb1_A346"
        strSQL = strSQL & ",tb1.A354 as tb1_A354"
        strSQL = strSQL & ",tb1.A355 as tb1_A355"
        strSQL = strSQL & ",tb1.A356 as tb1_A356"
        strSQL = strSQL & ",tb1.A364 as tb1_A364"
        strSQL = strSQL & ",tb1.A365 as tb1_A365"
        strSQL = strSQL & ",tb1.A366 as tb1_A366"
        strSQL = strSQL & ",tb1.A374 as tb1_A374"
        strSQL = strSQL & ",tb1.A375 as tb1_A375"
        strSQL = strSQL & ",tb1.A376 as tb1_A376"
        strSQL = strSQL & ",tb1.A384 as tb1_A384"
        strSQL = strSQL & ",tb1.A385 as tb1_A385"
        strSQL = strSQL & ",tb1.A386 as tb1_A386"
        strSQL = strSQL & ",tb1.A394 as tb1_A394"
        strSQL = strSQL & ",tb1.A395 as tb1_A395"
        strSQL = strSQL & ",tb1.A396 as tb1_A396"
        strSQL = strSQL & ",tb1.A511 as tb1_A511"
        strSQL = strSQL & ",tb1.A512 as tb1_A512"
        strSQL = strSQL & ",tb1.A513 as tb1_A513"
        strSQL = strSQL & ",tb1.A404 as tb1_A404"
        strSQL = strSQL & ",tb1.A405 as tb1_A405"
        strSQL = strSQL & ",tb1.A406 as tb1_A406"
        strSQL = strSQL & ",tb1.A414 as tb1_A414"
        strSQL = strSQL & ",tb1.A415 as tb1_A415"
        strSQL = strSQL & ",tb1.A416 as tb1_A416"
        strSQL = strSQL & ",tb1.A424 as tb1_A424"
        strSQL = strSQL & ",tb1.A425 as tb1_A425"
        strSQL = strSQL & ",tb1.A426 as tb1_A426"
        strSQL = strSQL & ",tb1.A434 as tb1_A434"
        strSQL = strSQL & ",tb1.A435 as tb1_A435"
        strSQL = strSQL & ",tb1.A436 as tb1_A436"
        ' A521 to A523 are the 様式24 combined count, sum and average over both groups.
        strSQL = strSQL & ",tb1.A521 as tb1_A521"
        strSQL = strSQL & ",tb1.A522 as tb1_A522"
        strSQL = strSQL & ",tb1.A523 as tb1_A523"
        strSQL = strSQL & ",tb1.A444 as tb1_A444"
        strSQL = strSQL & ",tb1.A446 as tb1_A446"

        ' Only the 様式24HF1 counts come through the join; the 様式24HF1N counts for the N half are
        ' fetched one by one further down. Each item has four columns ending 01 to 04. Ending n is
        ' always paired with the H041 flag that has the same ending, in the 様式 table of the same
        ' block.
        strSQL = strSQL & ",tb2.A03101 As tb2_A03101"
        ' A031 supplies the 様式21 counts. Its 該当 slots add up into A411 and its 非該当 slots into
        ' A421. The four columns are read one by one because each slot is routed by its own flag.
        strSQL = strSQL & ",tb2.A03102 As tb2_A03102"
        strSQL = strSQL & ",tb2.A03103 As tb2_A03103"
        strSQL = strSQL & ",tb2.A03104 As tb2_A03104"
        ' A032 supplies the 様式21 sums, which go into A412 and A422. They are routed slot by slot
        ' in the same way as A031, so each average divides sums and counts taken from the same
        ' slots.
        strSQL = strSQL & ",tb2.A03201 As tb2_A03201"
        strSQL = strSQL & ",tb2.A03202 As tb2_A03202"
        strSQL = strSQL & ",tb2.A03203 As tb2_A03203"
        strSQL = strSQL & ",tb2.A03204 As tb2_A03204"
        ' A037 and A038 supply 様式22. A037 becomes the counts A441 and A451, and A038 becomes the
        ' sums A442 and A452.
        strSQL = strSQL & ",tb2.A03701 As tb2_A03701"
        strSQL = strSQL & ",tb2.A03702 As tb2_A03702"
        strSQL = strSQL & ",tb2.A03703 As tb2_A03703"
        strSQL = strSQL & ",tb2.A03704 As tb2_A03704"
        strSQL = strSQL & ",tb2.A03801 As tb2_A03801"
        strSQL = strSQL & ",tb2.A03802 As tb2_A03802"
        strSQL = strSQL & ",tb2.A03803 As tb2_A03803"
        strSQL = strSQL & ",tb2.A03804 As tb2_A03804"
        ' A034 and A035 supply 様式23: the counts A471 and A481 and the sums A472 and A482. They
        ' come after the 様式22 pair here; the numbering of the tb2 columns does not follow the
        ' block order.
        strSQL = strSQL & ",tb2.A03401 As tb2_A03401"
        strSQL = strSQL & ",tb2.A03402 As tb2_A03402"
        strSQL = strSQL & ",tb2.A03403 As tb2_A03403"
        strSQL = strSQL & ",tb2.A03404 As tb2_A03404"
        strSQL = strSQL & ",tb2.A03501 As tb2_A03501"
        strSQL = strSQL & ",tb2.A03502 As tb2_A03502"
        strSQL = strSQL & ",tb2.A03503 As tb2_A03503"
        strSQL = strSQL & ",tb2.A03504 As tb2_A03504"
        ' A039 and A040 supply 様式24. A039 gives the counts A501 and A511, and A040 gives the sums
        ' A502 and A512. These are the last tb2 columns, so the first-half data of all four blocks
        ' arrives through this single join.
        strSQL = strSQL & ",tb2.A03901 As tb2_A03901"
        strSQL = strSQL & ",tb2.A03902 As tb2_A03902"
        strSQL = strSQL & ",tb2.A03903 As tb2_A03903"
        strSQL = strSQL & ",tb2.A03904 As tb2_A03904"
        strSQL = strSQL & ",tb2.A04001 As tb2_A04001"
        strSQL = strSQL & ",tb2.A04002 As tb2_A04002"
        strSQL = strSQL & ",tb2.A04003 As tb2_A04003"
        strSQL = strSQL & ",tb2.A04004 As tb2_A04004"

        ' 様式24HF2, aliased tb1, is both the source of the keys and the table rewritten inside the
        ' loop. It is rewritten one row per iteration while the reader on this same query is still
        ' open.
        strSQL = strSQL & " from 様式24HF2 As tb1"
        ' The inner join drops every 様式24HF2 row that has no 様式24HF1 row with the same year,
        ' prefecture and insurer, so such rows are never recalculated. If the join found two
        ' 様式24HF1 rows for one key, the same PKSEQ would come back twice and be written twice, and
        ' the last write would win. The three key columns must identify one row in each table.
        strSQL = strSQL & " inner join 様式24HF1 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The insurer filter is evaluated inside the SQL rather than in code. With gikbn1 = 0 only
        ' the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ of this prefecture is taken. With gikbn1 = 1 every insurer
        ' of the prefecture whose 保険者マスタ row has SEL = 1 is taken. Any other value matches no row,
        ' so nothing is updated and the method still returns True. The subquery must give at most
        ' one row per TCD/HCD pair. When it gives none, the result is NULL, the comparison with 1
        ' is not true, and that insurer is skipped.
        strSQL = strSQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
            "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & _
            ")  or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        ' Only the code from here to End Try is covered by the Catch that puts the method name in
        ' front of the message. The select text above is built before the Try, so anything thrown
        ' while building it reaches the caller without that prefix.
        Try
            ' Each row's UPDATE assigns "UPDATE 様式24HF2 SET " to strSQL2 rather than appending to
            ' it, so nothing from one row's statement can carry over into the next.
            Dim strSQL2 As String

            ' The reader returned here stays open for the whole loop and is also what the Finally
            ' disposes. Every Refer2 and Refer lookup and every db.ExecuteSql runs while this
            ' reader is still on a row, so the loop relies on db accepting those calls alongside
            ' an open reader.
            drSELECT = db.ExecuteSql2(strSQL)
            ' When no row matches the filter nothing is updated, and the method still returns
            ' True.
            If drSELECT.HasRows Then
                ' Each Read moves to the next joined row, and each row gets one full recomputation
                ' and one UPDATE. Per row, the four blocks make 224 Refer2 calls whatever the
                ' flags are. Up to 32 more are made for N counts that flags select, plus one Refer
                ' call for 省令8条. Run time therefore grows with the number of insurers selected.
                While drSELECT.Read()
                    ' 年度 is held as a Date and is concatenated into every lookup criterion. It
                    ' therefore reaches the SQL as the text VB's Date-to-String conversion gives
                    ' under the current culture. Stored 年度 values must compare equal to that text
                    ' for the lookups to find their rows. A value that cannot be converted to Date
                    ' throws here and aborts the run.
                    Dim wkﾈﾝﾄﾞ As Date = drSELECT("tb1_年度")
                    ' Both numbers are embedded unquoted in the criteria, so they are compared as
                    ' numbers. They are taken from the current row, not from the global filter
                    ' values, so each insurer selected under gikbn1 = 1 is looked up with its own
                    ' key.
                    Dim wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Decimal = drSELECT("tb1_都道府県番号")
                    Dim wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Decimal = drSELECT("tb1_保険者番号")

                    '様式２１
                    Dim w21H041_1 As Decimal = Refer2("様式21HF1", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The flag for slot 2 comes from the same 様式21HF1 row as slot 1, only from
                    ' column H04102. The criterion text is rebuilt for every call and is the same
                    ' for all lookups of one row; only the table and column names change.
                    Dim w21H041_2 As Decimal = Refer2("様式21HF1", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H041_3 As Decimal = Refer2("様式21HF1", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The flags are held as Decimal and compared numerically with the integers 1,
                    ' 2 and 3. A stored 1.0 therefore selects 該当, while a value such as 1.5
                    ' matches no group and drops its slot from every total.
                    Dim w21H041_4 As Decimal = Refer2("様式21HF1", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' Each of the four slots is split by its own flag with the same ending. Flag 1
                    ' puts the count in 該当 and flag 2 or 3 puts it in 非該当. Any other flag value
                    ' puts it in neither group, so that slot is missing from the group totals and
                    ' from the combined totals below. The If operator evaluates only the branch it
                    ' chooses, so a reader column is converted only when its flag selects it. A
                    ' NULL in a selected column fails the implicit conversion to Decimal and ends
                    ' the whole run.
                    Dim w21A031該当_1 As Decimal = If(w21H041_1 = 1, drSELECT("tb2_A03101"), 0)
                    ' A worked example of the routing: flags 1, 2, 3 and 0 with A031 counts 100,
                    ' 200, 300 and 400 give these four 該当 values as 100, 0, 0 and 0.
                    Dim w21A031該当_2 As Decimal = If(w21H041_2 = 1, drSELECT("tb2_A03102"), 0)
                    Dim w21A031該当_3 As Decimal = If(w21H041_3 = 1, drSELECT("tb2_A03103"), 0)
                    ' The slot number in each variable must match the column ending, 01 to 04. A
                    ' line that paired w21H041_4 with the column of another slot would route that
                    ' count by the wrong flag, and no error would appear.
                    Dim w21A031該当_4 As Decimal = If(w21H041_4 = 1, drSELECT("tb2_A03104"), 0)
                    ' Flags 2 and 3 are pooled into one 非該当 group; no later step tells them apart.
                    Dim w21A031非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, drSELECT("tb2_A03101"), 0)
                    ' In the same example the 非該当 lines give 0, 200, 300 and 0. The slot with flag
                    ' 0 lands in neither group, so A411 + A421 later comes to 600 rather than
                    ' 1000. Or evaluates both comparisons; because both sides are plain
                    ' comparisons, it gives the same result OrElse would.
                    Dim w21A031非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, drSELECT("tb2_A03102"), 0)
                    Dim w21A031非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, drSELECT("tb2_A03103"), 0)
                    Dim w21A031非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, drSELECT("tb2_A03104"), 0)
                    ' A032 is routed by exactly the same four flag tests as A031, so a slot's sum
                    ' always falls on the same side as its count. The averages A413 and A423
                    ' therefore divide sums and counts drawn from the same slots.
                    Dim w21A032該当_1 As Decimal = If(w21H041_1 = 1, drSELECT("tb2_A03201"), 0)
                    Dim w21A032該当_2 As Decimal = If(w21H041_2 = 1, drSELECT("tb2_A03202"), 0)
                    Dim w21A032該当_3 As Decimal = If(w21H041_3 = 1, drSELECT("tb2_A03203"), 0)
                    Dim w21A032該当_4 As Decimal = If(w21H041_4 = 1, drSELECT("tb2_A03204"), 0)
                    Dim w21A032非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, drSELECT("tb2_A03201"), 0)
                    Dim w21A032非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, drSELECT("tb2_A03202"), 0)
                    Dim w21A032非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, drSELECT("tb2_A03203"), 0)
                    ' This is the last of the sixteen A031/A032 routing lines for the first half.
                    ' The eight 該当 values feed A411 and A412, and the eight 非該当 values feed A421
                    ' and A422.
                    Dim w21A032非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, drSELECT("tb2_A03204"), 0)
                    ' H017, H018 and H019 come from 様式21HF1, and H057, H058 and H059 come from
                    ' 様式21HF12. All six are read for the same year, prefecture and insurer. They
                    ' are split below by the H041 flags of 様式21HF1; 様式21HF12 supplies no flags of
                    ' its own here.
                    Dim w21H017_1 As Decimal = Refer2("様式21HF1", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' Each slot value is a separate Refer2 call against the same row of 様式21HF1.
                    ' Under Option Strict Off the result is converted to Decimal on assignment
                    ' without a cast. A value that cannot be converted throws and ends the run
                    ' through the Catch.
                    Dim w21H017_2 As Decimal = Refer2("様式21HF1", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H017_3 As Decimal = Refer2("様式21HF1", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H017_4 As Decimal = Refer2("様式21HF1", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' 様式21HF12 is looked up with the same year, prefecture and insurer as 様式21HF1.
                    ' Its H057 values line up with the 様式21HF1 flags only when both tables hold a
                    ' row for that key. What a missing row yields depends on Refer2 and on
                    ' converting its result.
                    Dim w21H057_1 As Decimal = Refer2("様式21HF12", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H057_2 As Decimal = Refer2("様式21HF12", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H057_3 As Decimal = Refer2("様式21HF12", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H057_4 As Decimal = Refer2("様式21HF12", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H018_1 As Decimal = Refer2("様式21HF1", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H018_2 As Decimal = Refer2("様式21HF1", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H018_3 As Decimal = Refer2("様式21HF1", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H018_4 As Decimal = Refer2("様式21HF1", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H058_1 As Decimal = Refer2("様式21HF12", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H058_2 As Decimal = Refer2("様式21HF12", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H058_3 As Decimal = Refer2("様式21HF12", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H058_4 As Decimal = Refer2("様式21HF12", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' All twenty-four item values of this half are read before any of them is
                    ' routed. The flags, read earlier, decide in the assignments below which group
                    ' keeps each value. Values of slots flagged outside 1 to 3 are read but reach
                    ' neither group.
                    Dim w21H019_1 As Decimal = Refer2("様式21HF1", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H019_2 As Decimal = Refer2("様式21HF1", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H019_3 As Decimal = Refer2("様式21HF1", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H019_4 As Decimal = Refer2("様式21HF1", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H059_1 As Decimal = Refer2("様式21HF12", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H059_2 As Decimal = Refer2("様式21HF12", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21H059_3 As Decimal = Refer2("様式21HF12", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The H059 reads end the first-half lookups of 様式21. The routing that follows
                    ' uses only values already held in variables.
                    Dim w21H059_4 As Decimal = Refer2("様式21HF12", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' Each item value is routed by the 様式21HF1 flag of its own slot, in the same
                    ' way as the counts. Example: with H01701 = 25 and flag 1, slot 1 has a 該当
                    ' value of 25 and a 非該当 value of 0; with flag 3 the two swap.
                    Dim w21H017該当_1 As Decimal = If(w21H041_1 = 1, w21H017_1, 0)
                    Dim w21H017該当_2 As Decimal = If(w21H041_2 = 1, w21H017_2, 0)
                    Dim w21H017該当_3 As Decimal = If(w21H041_3 = 1, w21H017_3, 0)
                    Dim w21H017該当_4 As Decimal = If(w21H041_4 = 1, w21H017_4, 0)
                    Dim w21H017非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, w21H017_1, 0)
                    Dim w21H017非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, w21H017_2, 0)
                    Dim w21H017非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, w21H017_3, 0)
                    Dim w21H017非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, w21H017_4, 0)
                    ' H057 is routed by the 様式21HF1 flags even though it was read from 様式21HF12. A
                    ' slot's H057 value therefore always sits on the same side as that slot's A031
                    ' count.
                    Dim w21H057該当_1 As Decimal = If(w21H041_1 = 1, w21H057_1, 0)
                    Dim w21H057該当_2 As Decimal = If(w21H041_2 = 1, w21H057_2, 0)
                    Dim w21H057該当_3 As Decimal = If(w21H041_3 = 1, w21H057_3, 0)
                    Dim w21H057該当_4 As Decimal = If(w21H041_4 = 1, w21H057_4, 0)
                    Dim w21H057非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, w21H057_1, 0)
                    Dim w21H057非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, w21H057_2, 0)
                    Dim w21H057非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, w21H057_3, 0)
                    Dim w21H057非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, w21H057_4, 0)
                    ' H018 goes to both groups, as H017 does. Its 該当 and 非該当 totals become A024
                    ' and A044, and each is paired with the 0.15 rate.
                    Dim w21H018該当_1 As Decimal = If(w21H041_1 = 1, w21H018_1, 0)
                    Dim w21H018該当_2 As Decimal = If(w21H041_2 = 1, w21H018_2, 0)
                    Dim w21H018該当_3 As Decimal = If(w21H041_3 = 1, w21H018_3, 0)
                    Dim w21H018該当_4 As Decimal = If(w21H041_4 = 1, w21H018_4, 0)
                    Dim w21H018非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, w21H018_1, 0)
                    Dim w21H018非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, w21H018_2, 0)
                    Dim w21H018非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, w21H018_3, 0)
                    Dim w21H018非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, w21H018_4, 0)
                    ' H058 likewise feeds both groups. It becomes A174 on the 該当 side and A194 on
                    ' the 非該当 side, both weighted at 0.15.
                    Dim w21H058該当_1 As Decimal = If(w21H041_1 = 1, w21H058_1, 0)
                    Dim w21H058該当_2 As Decimal = If(w21H041_2 = 1, w21H058_2, 0)
                    Dim w21H058該当_3 As Decimal = If(w21H041_3 = 1, w21H058_3, 0)
                    Dim w21H058該当_4 As Decimal = If(w21H041_4 = 1, w21H058_4, 0)
                    Dim w21H058非該当_1 As Decimal = If(w21H041_1 = 2 Or w21H041_1 = 3, w21H058_1, 0)
                    Dim w21H058非該当_2 As Decimal = If(w21H041_2 = 2 Or w21H041_2 = 3, w21H058_2, 0)
                    Dim w21H058非該当_3 As Decimal = If(w21H041_3 = 2 Or w21H041_3 = 3, w21H058_3, 0)
                    Dim w21H058非該当_4 As Decimal = If(w21H041_4 = 2 Or w21H041_4 = 3, w21H058_4, 0)
                    ' H019 and H059 exist only as 該当 values. A slot flagged 2 or 3 contributes
                    ' nothing through these two items, unlike H017, H018, H057 and H058, which
                    ' feed both groups.
                    Dim w21H019該当_1 As Decimal = If(w21H041_1 = 1, w21H019_1, 0)
                    Dim w21H019該当_2 As Decimal = If(w21H041_2 = 1, w21H019_2, 0)
                    Dim w21H019該当_3 As Decimal = If(w21H041_3 = 1, w21H019_3, 0)
                    Dim w21H019該当_4 As Decimal = If(w21H041_4 = 1, w21H019_4, 0)
                    ' These 該当 H059 values, together with the N half, make up A294. A294 has its
                    ' own 0.14 amount but is not part of A054.
                    Dim w21H059該当_1 As Decimal = If(w21H041_1 = 1, w21H059_1, 0)
                    Dim w21H059該当_2 As Decimal = If(w21H041_2 = 1, w21H059_2, 0)
                    Dim w21H059該当_3 As Decimal = If(w21H041_3 = 1, w21H059_3, 0)
                    ' With these assignments the first half of 様式21 is done: every count, sum and
                    ' item value it contributes is held in a 該当 or 非該当 variable. The N half below
                    ' builds a parallel set.
                    Dim w21H059該当_4 As Decimal = If(w21H041_4 = 1, w21H059_4, 0)

                    '様式２１N
                    Dim w21NH041_1 As Decimal = Refer2("様式21HF1N", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH041_2 As Decimal = Refer2("様式21HF1N", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH041_3 As Decimal = Refer2("様式21HF1N", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH041_4 As Decimal = Refer2("様式21HF1N", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N half is gated by the flags of 様式21HF1N, which are read separately from
                    ' the 様式21HF1 flags. The same slot can therefore be 該当 on one side and 非該当 on
                    ' the other. Its A031/A032 counts come from 様式24HF1N, not from the joined
                    ' 様式24HF1 row. Because If evaluates only one branch, this lookup runs only for
                    ' slots that the flag selects.
                    Dim w21NA031該当_1 As Decimal = If(w21NH041_1 = 1, Refer2("様式24HF1N", "A03101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' Example: with N flags 1, 1, 0 and 2, the 該当 lines look up A03101 and A03102
                    ' in 様式24HF1N. They give 0 for slots 3 and 4 without calling Refer2.
                    Dim w21NA031該当_2 As Decimal = If(w21NH041_2 = 1, Refer2("様式24HF1N", "A03102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA031該当_3 As Decimal = If(w21NH041_3 = 1, Refer2("様式24HF1N", "A03103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA031該当_4 As Decimal = If(w21NH041_4 = 1, Refer2("様式24HF1N", "A03104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' This repeats the 様式24HF1N lookup of the 該当 line for the same slot. A flag
                    ' cannot be both 1 and 2 or 3, so at most one of the two lookups actually
                    ' runs.
                    Dim w21NA031非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, Refer2("様式24HF1N", "A03101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' With the same N flags, only slot 4 is looked up here, and its A03104 value
                    ' becomes 非該当. Slot 3, with flag 0, triggers no lookup on either line and
                    ' contributes nothing.
                    Dim w21NA031非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, Refer2("様式24HF1N", "A03102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA031非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, Refer2("様式24HF1N", "A03103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA031非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, Refer2("様式24HF1N", "A03104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' The N sums are gated by the same N flags as the N counts. On the N side too,
                    ' a slot's sum and count always fall into the same group.
                    Dim w21NA032該当_1 As Decimal = If(w21NH041_1 = 1, Refer2("様式24HF1N", "A03201", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032該当_2 As Decimal = If(w21NH041_2 = 1, Refer2("様式24HF1N", "A03202", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032該当_3 As Decimal = If(w21NH041_3 = 1, Refer2("様式24HF1N", "A03203", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032該当_4 As Decimal = If(w21NH041_4 = 1, Refer2("様式24HF1N", "A03204", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, Refer2("様式24HF1N", "A03201", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, Refer2("様式24HF1N", "A03202", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w21NA032非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, Refer2("様式24HF1N", "A03203", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' This is the last of the sixteen N count lines. For one row at most eight of
                    ' them perform a lookup, and a slot flagged 1 to 3 always performs exactly
                    ' two: one for A031 and one for A032.
                    Dim w21NA032非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, Refer2("様式24HF1N", "A03204", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' The N item values are read for all four slots whatever the flags, as in the
                    ' first half. H017, H018 and H019 come from 様式21HF1N, and H057, H058 and H059
                    ' come from 様式21HF12N.
                    Dim w21NH017_1 As Decimal = Refer2("様式21HF1N", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH017_2 As Decimal = Refer2("様式21HF1N", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH017_3 As Decimal = Refer2("様式21HF1N", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH017_4 As Decimal = Refer2("様式21HF1N", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH057_1 As Decimal = Refer2("様式21HF12N", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH057_2 As Decimal = Refer2("様式21HF12N", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH057_3 As Decimal = Refer2("様式21HF12N", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH057_4 As Decimal = Refer2("様式21HF12N", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH018_1 As Decimal = Refer2("様式21HF1N", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH018_2 As Decimal = Refer2("様式21HF1N", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH018_3 As Decimal = Refer2("様式21HF1N", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH018_4 As Decimal = Refer2("様式21HF1N", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH058_1 As Decimal = Refer2("様式21HF12N", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH058_2 As Decimal = Refer2("様式21HF12N", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH058_3 As Decimal = Refer2("様式21HF12N", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH058_4 As Decimal = Refer2("様式21HF12N", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH019_1 As Decimal = Refer2("様式21HF1N", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH019_2 As Decimal = Refer2("様式21HF1N", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH019_3 As Decimal = Refer2("様式21HF1N", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH019_4 As Decimal = Refer2("様式21HF1N", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH059_1 As Decimal = Refer2("様式21HF12N", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH059_2 As Decimal = Refer2("様式21HF12N", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH059_3 As Decimal = Refer2("様式21HF12N", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w21NH059_4 As Decimal = Refer2("様式21HF12N", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' N item values are routed by w21NH041_n alone. Example: if slot 1 is flagged
                    ' 1 in 様式21HF1 and 2 in 様式21HF1N, w21H017_1 goes to 該当 and w21NH017_1 goes to
                    ' 非該当. Both are counted, each on its own side.
                    Dim w21NH017該当_1 As Decimal = If(w21NH041_1 = 1, w21NH017_1, 0)
                    Dim w21NH017該当_2 As Decimal = If(w21NH041_2 = 1, w21NH017_2, 0)
                    Dim w21NH017該当_3 As Decimal = If(w21NH041_3 = 1, w21NH017_3, 0)
                    Dim w21NH017該当_4 As Decimal = If(w21NH041_4 = 1, w21NH017_4, 0)
                    Dim w21NH017非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, w21NH017_1, 0)
                    Dim w21NH017非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, w21NH017_2, 0)
                    Dim w21NH017非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, w21NH017_3, 0)
                    Dim w21NH017非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, w21NH017_4, 0)
                    Dim w21NH057該当_1 As Decimal = If(w21NH041_1 = 1, w21NH057_1, 0)
                    Dim w21NH057該当_2 As Decimal = If(w21NH041_2 = 1, w21NH057_2, 0)
                    Dim w21NH057該当_3 As Decimal = If(w21NH041_3 = 1, w21NH057_3, 0)
                    Dim w21NH057該当_4 As Decimal = If(w21NH041_4 = 1, w21NH057_4, 0)
                    Dim w21NH057非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, w21NH057_1, 0)
                    Dim w21NH057非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, w21NH057_2, 0)
                    Dim w21NH057非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, w21NH057_3, 0)
                    Dim w21NH057非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, w21NH057_4, 0)
                    Dim w21NH018該当_1 As Decimal = If(w21NH041_1 = 1, w21NH018_1, 0)
                    Dim w21NH018該当_2 As Decimal = If(w21NH041_2 = 1, w21NH018_2, 0)
                    Dim w21NH018該当_3 As Decimal = If(w21NH041_3 = 1, w21NH018_3, 0)
                    Dim w21NH018該当_4 As Decimal = If(w21NH041_4 = 1, w21NH018_4, 0)
                    Dim w21NH018非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, w21NH018_1, 0)
                    Dim w21NH018非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, w21NH018_2, 0)
                    Dim w21NH018非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, w21NH018_3, 0)
                    Dim w21NH018非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, w21NH018_4, 0)
                    Dim w21NH058該当_1 As Decimal = If(w21NH041_1 = 1, w21NH058_1, 0)
                    Dim w21NH058該当_2 As Decimal = If(w21NH041_2 = 1, w21NH058_2, 0)
                    Dim w21NH058該当_3 As Decimal = If(w21NH041_3 = 1, w21NH058_3, 0)
                    Dim w21NH058該当_4 As Decimal = If(w21NH041_4 = 1, w21NH058_4, 0)
                    Dim w21NH058非該当_1 As Decimal = If(w21NH041_1 = 2 Or w21NH041_1 = 3, w21NH058_1, 0)
                    Dim w21NH058非該当_2 As Decimal = If(w21NH041_2 = 2 Or w21NH041_2 = 3, w21NH058_2, 0)
                    Dim w21NH058非該当_3 As Decimal = If(w21NH041_3 = 2 Or w21NH041_3 = 3, w21NH058_3, 0)
                    Dim w21NH058非該当_4 As Decimal = If(w21NH041_4 = 2 Or w21NH041_4 = 3, w21NH058_4, 0)
                    ' As in the first half, the N half keeps H019 and H059 only for 該当 slots. The
                    ' 非該当 side gets no H019 or H059 value from either half.
                    Dim w21NH019該当_1 As Decimal = If(w21NH041_1 = 1, w21NH019_1, 0)
                    Dim w21NH019該当_2 As Decimal = If(w21NH041_2 = 1, w21NH019_2, 0)
                    Dim w21NH019該当_3 As Decimal = If(w21NH041_3 = 1, w21NH019_3, 0)
                    Dim w21NH019該当_4 As Decimal = If(w21NH041_4 = 1, w21NH019_4, 0)
                    Dim w21NH059該当_1 As Decimal = If(w21NH041_1 = 1, w21NH059_1, 0)
                    Dim w21NH059該当_2 As Decimal = If(w21NH041_2 = 1, w21NH059_2, 0)
                    Dim w21NH059該当_3 As Decimal = If(w21NH041_3 = 1, w21NH059_3, 0)
                    ' The N half of 様式21 ends here. Each total further down adds the N values
                    ' inside brackets, next to the matching first-half values.
                    Dim w21NH059該当_4 As Decimal = If(w21NH041_4 = 1, w21NH059_4, 0)

                    '様式２２
                    Dim w22H041_1 As Decimal = Refer2("様式22HF1", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' 様式22 reads its flags from 様式22HF1, a different table from 様式21HF1. One slot
                    ' can therefore be 該当 in one block and 非該当, or neither, in another.
                    Dim w22H041_2 As Decimal = Refer2("様式22HF1", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H041_3 As Decimal = Refer2("様式22HF1", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H041_4 As Decimal = Refer2("様式22HF1", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' 様式22 splits A037 and A038 of the joined 様式24HF1 row by the 様式22HF1 flags.
                    ' The rule is the same as in 様式21: 1 for 該当, 2 or 3 for 非該当, anything else for
                    ' neither.
                    Dim w22A037該当_1 As Decimal = If(w22H041_1 = 1, drSELECT("tb2_A03701"), 0)
                    ' Example: flags 0, 1, 1 and 3 with A037 counts 10, 20, 30 and 40 give 該当
                    ' values 0, 20, 30 and 0. The 非該当 lines below give 0, 0, 0 and 40. This half
                    ' thus adds 50 to A441 and 40 to A451.
                    Dim w22A037該当_2 As Decimal = If(w22H041_2 = 1, drSELECT("tb2_A03702"), 0)
                    Dim w22A037該当_3 As Decimal = If(w22H041_3 = 1, drSELECT("tb2_A03703"), 0)
                    Dim w22A037該当_4 As Decimal = If(w22H041_4 = 1, drSELECT("tb2_A03704"), 0)
                    Dim w22A037非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, drSELECT("tb2_A03701"), 0)
                    Dim w22A037非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, drSELECT("tb2_A03702"), 0)
                    Dim w22A037非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, drSELECT("tb2_A03703"), 0)
                    Dim w22A037非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, drSELECT("tb2_A03704"), 0)
                    ' A038 is routed by the same tests as A037, slot for slot. A442 therefore sums
                    ' amounts from the same slots whose counts make up A441.
                    Dim w22A038該当_1 As Decimal = If(w22H041_1 = 1, drSELECT("tb2_A03801"), 0)
                    Dim w22A038該当_2 As Decimal = If(w22H041_2 = 1, drSELECT("tb2_A03802"), 0)
                    Dim w22A038該当_3 As Decimal = If(w22H041_3 = 1, drSELECT("tb2_A03803"), 0)
                    Dim w22A038該当_4 As Decimal = If(w22H041_4 = 1, drSELECT("tb2_A03804"), 0)
                    Dim w22A038非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, drSELECT("tb2_A03801"), 0)
                    Dim w22A038非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, drSELECT("tb2_A03802"), 0)
                    Dim w22A038非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, drSELECT("tb2_A03803"), 0)
                    Dim w22A038非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, drSELECT("tb2_A03804"), 0)
                    ' The 様式22 item values come from 様式22HF1 (H017, H018, H019) and 様式22HF12
                    ' (H057, H058, H059). As in 様式21, H019 and H059 are kept only for 該当 slots.
                    Dim w22H017_1 As Decimal = Refer2("様式22HF1", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' Each 様式22 item value is its own Refer2 call against 様式22HF1, with the same
                    ' criterion text that every other lookup for this row uses.
                    Dim w22H017_2 As Decimal = Refer2("様式22HF1", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H017_3 As Decimal = Refer2("様式22HF1", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H017_4 As Decimal = Refer2("様式22HF1", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H057_1 As Decimal = Refer2("様式22HF12", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H057_2 As Decimal = Refer2("様式22HF12", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H057_3 As Decimal = Refer2("様式22HF12", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H057_4 As Decimal = Refer2("様式22HF12", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H018_1 As Decimal = Refer2("様式22HF1", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H018_2 As Decimal = Refer2("様式22HF1", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H018_3 As Decimal = Refer2("様式22HF1", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H018_4 As Decimal = Refer2("様式22HF1", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H058_1 As Decimal = Refer2("様式22HF12", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H058_2 As Decimal = Refer2("様式22HF12", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H058_3 As Decimal = Refer2("様式22HF12", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H058_4 As Decimal = Refer2("様式22HF12", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H019_1 As Decimal = Refer2("様式22HF1", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H019_2 As Decimal = Refer2("様式22HF1", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H019_3 As Decimal = Refer2("様式22HF1", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H019_4 As Decimal = Refer2("様式22HF1", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H059_1 As Decimal = Refer2("様式22HF12", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H059_2 As Decimal = Refer2("様式22HF12", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H059_3 As Decimal = Refer2("様式22HF12", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22H059_4 As Decimal = Refer2("様式22HF12", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The 様式22 item values are routed by w22H041_n, and the 様式21 flags play no
                    ' part. A line copied from the 様式21 section that still used w21H041_n would
                    ' compile and run, splitting this block by the other block's flags.
                    Dim w22H017該当_1 As Decimal = If(w22H041_1 = 1, w22H017_1, 0)
                    Dim w22H017該当_2 As Decimal = If(w22H041_2 = 1, w22H017_2, 0)
                    Dim w22H017該当_3 As Decimal = If(w22H041_3 = 1, w22H017_3, 0)
                    Dim w22H017該当_4 As Decimal = If(w22H041_4 = 1, w22H017_4, 0)
                    Dim w22H017非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, w22H017_1, 0)
                    Dim w22H017非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, w22H017_2, 0)
                    Dim w22H017非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, w22H017_3, 0)
                    Dim w22H017非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, w22H017_4, 0)
                    Dim w22H057該当_1 As Decimal = If(w22H041_1 = 1, w22H057_1, 0)
                    Dim w22H057該当_2 As Decimal = If(w22H041_2 = 1, w22H057_2, 0)
                    Dim w22H057該当_3 As Decimal = If(w22H041_3 = 1, w22H057_3, 0)
                    Dim w22H057該当_4 As Decimal = If(w22H041_4 = 1, w22H057_4, 0)
                    Dim w22H057非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, w22H057_1, 0)
                    Dim w22H057非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, w22H057_2, 0)
                    Dim w22H057非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, w22H057_3, 0)
                    Dim w22H057非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, w22H057_4, 0)
                    Dim w22H018該当_1 As Decimal = If(w22H041_1 = 1, w22H018_1, 0)
                    Dim w22H018該当_2 As Decimal = If(w22H041_2 = 1, w22H018_2, 0)
                    Dim w22H018該当_3 As Decimal = If(w22H041_3 = 1, w22H018_3, 0)
                    Dim w22H018該当_4 As Decimal = If(w22H041_4 = 1, w22H018_4, 0)
                    Dim w22H018非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, w22H018_1, 0)
                    Dim w22H018非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, w22H018_2, 0)
                    Dim w22H018非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, w22H018_3, 0)
                    Dim w22H018非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, w22H018_4, 0)
                    Dim w22H058該当_1 As Decimal = If(w22H041_1 = 1, w22H058_1, 0)
                    Dim w22H058該当_2 As Decimal = If(w22H041_2 = 1, w22H058_2, 0)
                    Dim w22H058該当_3 As Decimal = If(w22H041_3 = 1, w22H058_3, 0)
                    Dim w22H058該当_4 As Decimal = If(w22H041_4 = 1, w22H058_4, 0)
                    Dim w22H058非該当_1 As Decimal = If(w22H041_1 = 2 Or w22H041_1 = 3, w22H058_1, 0)
                    Dim w22H058非該当_2 As Decimal = If(w22H041_2 = 2 Or w22H041_2 = 3, w22H058_2, 0)
                    Dim w22H058非該当_3 As Decimal = If(w22H041_3 = 2 Or w22H041_3 = 3, w22H058_3, 0)
                    Dim w22H058非該当_4 As Decimal = If(w22H041_4 = 2 Or w22H041_4 = 3, w22H058_4, 0)
                    Dim w22H019該当_1 As Decimal = If(w22H041_1 = 1, w22H019_1, 0)
                    Dim w22H019該当_2 As Decimal = If(w22H041_2 = 1, w22H019_2, 0)
                    Dim w22H019該当_3 As Decimal = If(w22H041_3 = 1, w22H019_3, 0)
                    Dim w22H019該当_4 As Decimal = If(w22H041_4 = 1, w22H019_4, 0)
                    Dim w22H059該当_1 As Decimal = If(w22H041_1 = 1, w22H059_1, 0)
                    Dim w22H059該当_2 As Decimal = If(w22H041_2 = 1, w22H059_2, 0)
                    Dim w22H059該当_3 As Decimal = If(w22H041_3 = 1, w22H059_3, 0)
                    Dim w22H059該当_4 As Decimal = If(w22H041_4 = 1, w22H059_4, 0)

                    '様式２２N
                    Dim w22NH041_1 As Decimal = Refer2("様式22HF1N", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH041_2 As Decimal = Refer2("様式22HF1N", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH041_3 As Decimal = Refer2("様式22HF1N", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH041_4 As Decimal = Refer2("様式22HF1N", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N counts for 様式22 are columns A037/A038 of 様式24HF1N. They are gated by
                    ' the 様式22HF1N flags and looked up only when a flag selects them.
                    Dim w22NA037該当_1 As Decimal = If(w22NH041_1 = 1, Refer2("様式24HF1N", "A03701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' Example: with 様式22HF1N flags 1, 0, 0 and 0, only A03701 of 様式24HF1N is
                    ' looked up on the 該当 side. The other three slots give 0 without a call.
                    Dim w22NA037該当_2 As Decimal = If(w22NH041_2 = 1, Refer2("様式24HF1N", "A03702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037該当_3 As Decimal = If(w22NH041_3 = 1, Refer2("様式24HF1N", "A03703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037該当_4 As Decimal = If(w22NH041_4 = 1, Refer2("様式24HF1N", "A03704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, Refer2("様式24HF1N", "A03701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, Refer2("様式24HF1N", "A03702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, Refer2("様式24HF1N", "A03703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA037非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, Refer2("様式24HF1N", "A03704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038該当_1 As Decimal = If(w22NH041_1 = 1, Refer2("様式24HF1N", "A03801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038該当_2 As Decimal = If(w22NH041_2 = 1, Refer2("様式24HF1N", "A03802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038該当_3 As Decimal = If(w22NH041_3 = 1, Refer2("様式24HF1N", "A03803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038該当_4 As Decimal = If(w22NH041_4 = 1, Refer2("様式24HF1N", "A03804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, Refer2("様式24HF1N", "A03801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, Refer2("様式24HF1N", "A03802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, Refer2("様式24HF1N", "A03803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w22NA038非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, Refer2("様式24HF1N", "A03804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' The N item values for 様式22 come from 様式22HF1N and 様式22HF12N. They are split
                    ' by the 様式22HF1N flags, not by those of 様式22HF1.
                    Dim w22NH017_1 As Decimal = Refer2("様式22HF1N", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH017_2 As Decimal = Refer2("様式22HF1N", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH017_3 As Decimal = Refer2("様式22HF1N", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH017_4 As Decimal = Refer2("様式22HF1N", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH057_1 As Decimal = Refer2("様式22HF12N", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH057_2 As Decimal = Refer2("様式22HF12N", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH057_3 As Decimal = Refer2("様式22HF12N", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH057_4 As Decimal = Refer2("様式22HF12N", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH018_1 As Decimal = Refer2("様式22HF1N", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH018_2 As Decimal = Refer2("様式22HF1N", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH018_3 As Decimal = Refer2("様式22HF1N", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH018_4 As Decimal = Refer2("様式22HF1N", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH058_1 As Decimal = Refer2("様式22HF12N", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH058_2 As Decimal = Refer2("様式22HF12N", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH058_3 As Decimal = Refer2("様式22HF12N", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH058_4 As Decimal = Refer2("様式22HF12N", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH019_1 As Decimal = Refer2("様式22HF1N", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH019_2 As Decimal = Refer2("様式22HF1N", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH019_3 As Decimal = Refer2("様式22HF1N", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH019_4 As Decimal = Refer2("様式22HF1N", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH059_1 As Decimal = Refer2("様式22HF12N", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH059_2 As Decimal = Refer2("様式22HF12N", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH059_3 As Decimal = Refer2("様式22HF12N", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w22NH059_4 As Decimal = Refer2("様式22HF12N", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N half of 様式22 is routed by w22NH041_n alone. A slot whose N flag is
                    ' outside 1 to 3 contributes none of its N values, whatever its first-half
                    ' flag is.
                    Dim w22NH017該当_1 As Decimal = If(w22NH041_1 = 1, w22NH017_1, 0)
                    Dim w22NH017該当_2 As Decimal = If(w22NH041_2 = 1, w22NH017_2, 0)
                    Dim w22NH017該当_3 As Decimal = If(w22NH041_3 = 1, w22NH017_3, 0)
                    Dim w22NH017該当_4 As Decimal = If(w22NH041_4 = 1, w22NH017_4, 0)
                    Dim w22NH017非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, w22NH017_1, 0)
                    Dim w22NH017非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, w22NH017_2, 0)
                    Dim w22NH017非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, w22NH017_3, 0)
                    Dim w22NH017非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, w22NH017_4, 0)
                    Dim w22NH057該当_1 As Decimal = If(w22NH041_1 = 1, w22NH057_1, 0)
                    Dim w22NH057該当_2 As Decimal = If(w22NH041_2 = 1, w22NH057_2, 0)
                    Dim w22NH057該当_3 As Decimal = If(w22NH041_3 = 1, w22NH057_3, 0)
                    Dim w22NH057該当_4 As Decimal = If(w22NH041_4 = 1, w22NH057_4, 0)
                    Dim w22NH057非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, w22NH057_1, 0)
                    Dim w22NH057非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, w22NH057_2, 0)
                    Dim w22NH057非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, w22NH057_3, 0)
                    Dim w22NH057非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, w22NH057_4, 0)
                    Dim w22NH018該当_1 As Decimal = If(w22NH041_1 = 1, w22NH018_1, 0)
                    Dim w22NH018該当_2 As Decimal = If(w22NH041_2 = 1, w22NH018_2, 0)
                    Dim w22NH018該当_3 As Decimal = If(w22NH041_3 = 1, w22NH018_3, 0)
                    Dim w22NH018該当_4 As Decimal = If(w22NH041_4 = 1, w22NH018_4, 0)
                    Dim w22NH018非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, w22NH018_1, 0)
                    Dim w22NH018非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, w22NH018_2, 0)
                    Dim w22NH018非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, w22NH018_3, 0)
                    Dim w22NH018非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, w22NH018_4, 0)
                    Dim w22NH058該当_1 As Decimal = If(w22NH041_1 = 1, w22NH058_1, 0)
                    Dim w22NH058該当_2 As Decimal = If(w22NH041_2 = 1, w22NH058_2, 0)
                    Dim w22NH058該当_3 As Decimal = If(w22NH041_3 = 1, w22NH058_3, 0)
                    Dim w22NH058該当_4 As Decimal = If(w22NH041_4 = 1, w22NH058_4, 0)
                    Dim w22NH058非該当_1 As Decimal = If(w22NH041_1 = 2 Or w22NH041_1 = 3, w22NH058_1, 0)
                    Dim w22NH058非該当_2 As Decimal = If(w22NH041_2 = 2 Or w22NH041_2 = 3, w22NH058_2, 0)
                    Dim w22NH058非該当_3 As Decimal = If(w22NH041_3 = 2 Or w22NH041_3 = 3, w22NH058_3, 0)
                    Dim w22NH058非該当_4 As Decimal = If(w22NH041_4 = 2 Or w22NH041_4 = 3, w22NH058_4, 0)
                    Dim w22NH019該当_1 As Decimal = If(w22NH041_1 = 1, w22NH019_1, 0)
                    Dim w22NH019該当_2 As Decimal = If(w22NH041_2 = 1, w22NH019_2, 0)
                    Dim w22NH019該当_3 As Decimal = If(w22NH041_3 = 1, w22NH019_3, 0)
                    Dim w22NH019該当_4 As Decimal = If(w22NH041_4 = 1, w22NH019_4, 0)
                    Dim w22NH059該当_1 As Decimal = If(w22NH041_1 = 1, w22NH059_1, 0)
                    Dim w22NH059該当_2 As Decimal = If(w22NH041_2 = 1, w22NH059_2, 0)
                    Dim w22NH059該当_3 As Decimal = If(w22NH041_3 = 1, w22NH059_3, 0)
                    Dim w22NH059該当_4 As Decimal = If(w22NH041_4 = 1, w22NH059_4, 0)

                    '様式２３
                    Dim w23H041_1 As Decimal = Refer2("様式23HF01", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The 様式23 flags come from 様式23HF01, the same table that supplies H017, H018
                    ' and H019 of this block further down.
                    Dim w23H041_2 As Decimal = Refer2("様式23HF01", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H041_3 As Decimal = Refer2("様式23HF01", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H041_4 As Decimal = Refer2("様式23HF01", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' 様式23 splits A034 and A035 of the joined 様式24HF1 row by the flags of
                    ' 様式23HF01.
                    Dim w23A034該当_1 As Decimal = If(w23H041_1 = 1, drSELECT("tb2_A03401"), 0)
                    ' Example: flags 2, 2, 1 and 1 with A034 counts 5, 6, 7 and 8 give 該当 values
                    ' 0, 0, 7 and 8. The 非該当 lines give 5, 6, 0 and 0, so this half adds 15 to
                    ' A471 and 11 to A481.
                    Dim w23A034該当_2 As Decimal = If(w23H041_2 = 1, drSELECT("tb2_A03402"), 0)
                    Dim w23A034該当_3 As Decimal = If(w23H041_3 = 1, drSELECT("tb2_A03403"), 0)
                    Dim w23A034該当_4 As Decimal = If(w23H041_4 = 1, drSELECT("tb2_A03404"), 0)
                    Dim w23A034非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, drSELECT("tb2_A03401"), 0)
                    Dim w23A034非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, drSELECT("tb2_A03402"), 0)
                    Dim w23A034非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, drSELECT("tb2_A03403"), 0)
                    Dim w23A034非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, drSELECT("tb2_A03404"), 0)
                    ' A035 uses the same flag tests as A034, so each A035 sum falls on the same
                    ' side as its A034 count, and A473 and A483 divide matching figures.
                    Dim w23A035該当_1 As Decimal = If(w23H041_1 = 1, drSELECT("tb2_A03501"), 0)
                    Dim w23A035該当_2 As Decimal = If(w23H041_2 = 1, drSELECT("tb2_A03502"), 0)
                    Dim w23A035該当_3 As Decimal = If(w23H041_3 = 1, drSELECT("tb2_A03503"), 0)
                    Dim w23A035該当_4 As Decimal = If(w23H041_4 = 1, drSELECT("tb2_A03504"), 0)
                    Dim w23A035非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, drSELECT("tb2_A03501"), 0)
                    Dim w23A035非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, drSELECT("tb2_A03502"), 0)
                    Dim w23A035非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, drSELECT("tb2_A03503"), 0)
                    Dim w23A035非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, drSELECT("tb2_A03504"), 0)
                    ' 様式23 and 様式24 read tables named HF01 and HF012, with a zero, where 様式21 and
                    ' 様式22 read HF1 and HF12. The names must be kept exactly as written for each
                    ' block.
                    Dim w23H017_1 As Decimal = Refer2("様式23HF01", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H017_2 As Decimal = Refer2("様式23HF01", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H017_3 As Decimal = Refer2("様式23HF01", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H017_4 As Decimal = Refer2("様式23HF01", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' H057, H058 and H059 for 様式23 come from 様式23HF012 and are routed by the
                    ' 様式23HF01 flags below.
                    Dim w23H057_1 As Decimal = Refer2("様式23HF012", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H057_2 As Decimal = Refer2("様式23HF012", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H057_3 As Decimal = Refer2("様式23HF012", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H057_4 As Decimal = Refer2("様式23HF012", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H018_1 As Decimal = Refer2("様式23HF01", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H018_2 As Decimal = Refer2("様式23HF01", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H018_3 As Decimal = Refer2("様式23HF01", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H018_4 As Decimal = Refer2("様式23HF01", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H058_1 As Decimal = Refer2("様式23HF012", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H058_2 As Decimal = Refer2("様式23HF012", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H058_3 As Decimal = Refer2("様式23HF012", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H058_4 As Decimal = Refer2("様式23HF012", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H019_1 As Decimal = Refer2("様式23HF01", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H019_2 As Decimal = Refer2("様式23HF01", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H019_3 As Decimal = Refer2("様式23HF01", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H019_4 As Decimal = Refer2("様式23HF01", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H059_1 As Decimal = Refer2("様式23HF012", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H059_2 As Decimal = Refer2("様式23HF012", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H059_3 As Decimal = Refer2("様式23HF012", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23H059_4 As Decimal = Refer2("様式23HF012", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The 様式23 values are routed by w23H041_n. On the 該当 side their totals become
                    ' A064, A074, A324, A244, A254 and A334. On the 非該当 side they become A084,
                    ' A094, A264 and A274.
                    Dim w23H017該当_1 As Decimal = If(w23H041_1 = 1, w23H017_1, 0)
                    Dim w23H017該当_2 As Decimal = If(w23H041_2 = 1, w23H017_2, 0)
                    Dim w23H017該当_3 As Decimal = If(w23H041_3 = 1, w23H017_3, 0)
                    Dim w23H017該当_4 As Decimal = If(w23H041_4 = 1, w23H017_4, 0)
                    Dim w23H017非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, w23H017_1, 0)
                    Dim w23H017非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, w23H017_2, 0)
                    Dim w23H017非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, w23H017_3, 0)
                    Dim w23H017非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, w23H017_4, 0)
                    Dim w23H057該当_1 As Decimal = If(w23H041_1 = 1, w23H057_1, 0)
                    Dim w23H057該当_2 As Decimal = If(w23H041_2 = 1, w23H057_2, 0)
                    Dim w23H057該当_3 As Decimal = If(w23H041_3 = 1, w23H057_3, 0)
                    Dim w23H057該当_4 As Decimal = If(w23H041_4 = 1, w23H057_4, 0)
                    Dim w23H057非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, w23H057_1, 0)
                    Dim w23H057非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, w23H057_2, 0)
                    Dim w23H057非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, w23H057_3, 0)
                    Dim w23H057非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, w23H057_4, 0)
                    Dim w23H018該当_1 As Decimal = If(w23H041_1 = 1, w23H018_1, 0)
                    Dim w23H018該当_2 As Decimal = If(w23H041_2 = 1, w23H018_2, 0)
                    Dim w23H018該当_3 As Decimal = If(w23H041_3 = 1, w23H018_3, 0)
                    Dim w23H018該当_4 As Decimal = If(w23H041_4 = 1, w23H018_4, 0)
                    Dim w23H018非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, w23H018_1, 0)
                    Dim w23H018非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, w23H018_2, 0)
                    Dim w23H018非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, w23H018_3, 0)
                    Dim w23H018非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, w23H018_4, 0)
                    Dim w23H058該当_1 As Decimal = If(w23H041_1 = 1, w23H058_1, 0)
                    Dim w23H058該当_2 As Decimal = If(w23H041_2 = 1, w23H058_2, 0)
                    Dim w23H058該当_3 As Decimal = If(w23H041_3 = 1, w23H058_3, 0)
                    Dim w23H058該当_4 As Decimal = If(w23H041_4 = 1, w23H058_4, 0)
                    Dim w23H058非該当_1 As Decimal = If(w23H041_1 = 2 Or w23H041_1 = 3, w23H058_1, 0)
                    Dim w23H058非該当_2 As Decimal = If(w23H041_2 = 2 Or w23H041_2 = 3, w23H058_2, 0)
                    Dim w23H058非該当_3 As Decimal = If(w23H041_3 = 2 Or w23H041_3 = 3, w23H058_3, 0)
                    Dim w23H058非該当_4 As Decimal = If(w23H041_4 = 2 Or w23H041_4 = 3, w23H058_4, 0)
                    Dim w23H019該当_1 As Decimal = If(w23H041_1 = 1, w23H019_1, 0)
                    Dim w23H019該当_2 As Decimal = If(w23H041_2 = 1, w23H019_2, 0)
                    Dim w23H019該当_3 As Decimal = If(w23H041_3 = 1, w23H019_3, 0)
                    Dim w23H019該当_4 As Decimal = If(w23H041_4 = 1, w23H019_4, 0)
                    Dim w23H059該当_1 As Decimal = If(w23H041_1 = 1, w23H059_1, 0)
                    Dim w23H059該当_2 As Decimal = If(w23H041_2 = 1, w23H059_2, 0)
                    Dim w23H059該当_3 As Decimal = If(w23H041_3 = 1, w23H059_3, 0)
                    Dim w23H059該当_4 As Decimal = If(w23H041_4 = 1, w23H059_4, 0)

                    '様式２３N
                    Dim w23NH041_1 As Decimal = Refer2("様式23HF01N", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH041_2 As Decimal = Refer2("様式23HF01N", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH041_3 As Decimal = Refer2("様式23HF01N", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH041_4 As Decimal = Refer2("様式23HF01N", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N counts for 様式23 are columns A034/A035 of 様式24HF1N, gated by the
                    ' 様式23HF01N flags.
                    Dim w23NA034該当_1 As Decimal = If(w23NH041_1 = 1, Refer2("様式24HF1N", "A03401", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' Example: with 様式23HF01N flags 0, 0, 0 and 1, only slot 4 is looked up,
                    ' reading A03404 from 様式24HF1N. If every N flag is 0, this block makes no N
                    ' count lookups at all for the row.
                    Dim w23NA034該当_2 As Decimal = If(w23NH041_2 = 1, Refer2("様式24HF1N", "A03402", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034該当_3 As Decimal = If(w23NH041_3 = 1, Refer2("様式24HF1N", "A03403", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034該当_4 As Decimal = If(w23NH041_4 = 1, Refer2("様式24HF1N", "A03404", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, Refer2("様式24HF1N", "A03401", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, Refer2("様式24HF1N", "A03402", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, Refer2("様式24HF1N", "A03403", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA034非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, Refer2("様式24HF1N", "A03404", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035該当_1 As Decimal = If(w23NH041_1 = 1, Refer2("様式24HF1N", "A03501", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035該当_2 As Decimal = If(w23NH041_2 = 1, Refer2("様式24HF1N", "A03502", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035該当_3 As Decimal = If(w23NH041_3 = 1, Refer2("様式24HF1N", "A03503", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035該当_4 As Decimal = If(w23NH041_4 = 1, Refer2("様式24HF1N", "A03504", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, Refer2("様式24HF1N", "A03501", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, Refer2("様式24HF1N", "A03502", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, Refer2("様式24HF1N", "A03503", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w23NA035非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, Refer2("様式24HF1N", "A03504", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' The N item values for 様式23 come from 様式23HF01N and 様式23HF012N and are split
                    ' by the 様式23HF01N flags.
                    Dim w23NH017_1 As Decimal = Refer2("様式23HF01N", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH017_2 As Decimal = Refer2("様式23HF01N", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH017_3 As Decimal = Refer2("様式23HF01N", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH017_4 As Decimal = Refer2("様式23HF01N", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH057_1 As Decimal = Refer2("様式23HF012N", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH057_2 As Decimal = Refer2("様式23HF012N", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH057_3 As Decimal = Refer2("様式23HF012N", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH057_4 As Decimal = Refer2("様式23HF012N", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH018_1 As Decimal = Refer2("様式23HF01N", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH018_2 As Decimal = Refer2("様式23HF01N", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH018_3 As Decimal = Refer2("様式23HF01N", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH018_4 As Decimal = Refer2("様式23HF01N", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH058_1 As Decimal = Refer2("様式23HF012N", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH058_2 As Decimal = Refer2("様式23HF012N", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH058_3 As Decimal = Refer2("様式23HF012N", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH058_4 As Decimal = Refer2("様式23HF012N", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH019_1 As Decimal = Refer2("様式23HF01N", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH019_2 As Decimal = Refer2("様式23HF01N", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH019_3 As Decimal = Refer2("様式23HF01N", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH019_4 As Decimal = Refer2("様式23HF01N", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH059_1 As Decimal = Refer2("様式23HF012N", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH059_2 As Decimal = Refer2("様式23HF012N", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH059_3 As Decimal = Refer2("様式23HF012N", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w23NH059_4 As Decimal = Refer2("様式23HF012N", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N values of 様式23 are routed by w23NH041_n and added into the same totals
                    ' as the first half, inside the brackets of each sum below.
                    Dim w23NH017該当_1 As Decimal = If(w23NH041_1 = 1, w23NH017_1, 0)
                    Dim w23NH017該当_2 As Decimal = If(w23NH041_2 = 1, w23NH017_2, 0)
                    Dim w23NH017該当_3 As Decimal = If(w23NH041_3 = 1, w23NH017_3, 0)
                    Dim w23NH017該当_4 As Decimal = If(w23NH041_4 = 1, w23NH017_4, 0)
                    Dim w23NH017非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, w23NH017_1, 0)
                    Dim w23NH017非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, w23NH017_2, 0)
                    Dim w23NH017非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, w23NH017_3, 0)
                    Dim w23NH017非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, w23NH017_4, 0)
                    Dim w23NH057該当_1 As Decimal = If(w23NH041_1 = 1, w23NH057_1, 0)
                    Dim w23NH057該当_2 As Decimal = If(w23NH041_2 = 1, w23NH057_2, 0)
                    Dim w23NH057該当_3 As Decimal = If(w23NH041_3 = 1, w23NH057_3, 0)
                    Dim w23NH057該当_4 As Decimal = If(w23NH041_4 = 1, w23NH057_4, 0)
                    Dim w23NH057非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, w23NH057_1, 0)
                    Dim w23NH057非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, w23NH057_2, 0)
                    Dim w23NH057非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, w23NH057_3, 0)
                    Dim w23NH057非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, w23NH057_4, 0)
                    Dim w23NH018該当_1 As Decimal = If(w23NH041_1 = 1, w23NH018_1, 0)
                    Dim w23NH018該当_2 As Decimal = If(w23NH041_2 = 1, w23NH018_2, 0)
                    Dim w23NH018該当_3 As Decimal = If(w23NH041_3 = 1, w23NH018_3, 0)
                    Dim w23NH018該当_4 As Decimal = If(w23NH041_4 = 1, w23NH018_4, 0)
                    Dim w23NH018非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, w23NH018_1, 0)
                    Dim w23NH018非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, w23NH018_2, 0)
                    Dim w23NH018非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, w23NH018_3, 0)
                    Dim w23NH018非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, w23NH018_4, 0)
                    Dim w23NH058該当_1 As Decimal = If(w23NH041_1 = 1, w23NH058_1, 0)
                    Dim w23NH058該当_2 As Decimal = If(w23NH041_2 = 1, w23NH058_2, 0)
                    Dim w23NH058該当_3 As Decimal = If(w23NH041_3 = 1, w23NH058_3, 0)
                    Dim w23NH058該当_4 As Decimal = If(w23NH041_4 = 1, w23NH058_4, 0)
                    Dim w23NH058非該当_1 As Decimal = If(w23NH041_1 = 2 Or w23NH041_1 = 3, w23NH058_1, 0)
                    Dim w23NH058非該当_2 As Decimal = If(w23NH041_2 = 2 Or w23NH041_2 = 3, w23NH058_2, 0)
                    Dim w23NH058非該当_3 As Decimal = If(w23NH041_3 = 2 Or w23NH041_3 = 3, w23NH058_3, 0)
                    Dim w23NH058非該当_4 As Decimal = If(w23NH041_4 = 2 Or w23NH041_4 = 3, w23NH058_4, 0)
                    Dim w23NH019該当_1 As Decimal = If(w23NH041_1 = 1, w23NH019_1, 0)
                    Dim w23NH019該当_2 As Decimal = If(w23NH041_2 = 1, w23NH019_2, 0)
                    Dim w23NH019該当_3 As Decimal = If(w23NH041_3 = 1, w23NH019_3, 0)
                    Dim w23NH019該当_4 As Decimal = If(w23NH041_4 = 1, w23NH019_4, 0)
                    Dim w23NH059該当_1 As Decimal = If(w23NH041_1 = 1, w23NH059_1, 0)
                    Dim w23NH059該当_2 As Decimal = If(w23NH041_2 = 1, w23NH059_2, 0)
                    Dim w23NH059該当_3 As Decimal = If(w23NH041_3 = 1, w23NH059_3, 0)
                    Dim w23NH059該当_4 As Decimal = If(w23NH041_4 = 1, w23NH059_4, 0)

                    '様式２４
                    Dim w24H041_1 As Decimal = Refer2("様式24HF01", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The 様式24 flags and the H017 to H019 values of this block all come from
                    ' 様式24HF01, matched on the row's year, prefecture and insurer.
                    Dim w24H041_2 As Decimal = Refer2("様式24HF01", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H041_3 As Decimal = Refer2("様式24HF01", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H041_4 As Decimal = Refer2("様式24HF01", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' 様式24 splits A039 and A040 of the joined 様式24HF1 row by the flags of
                    ' 様式24HF01. 様式24HF01 and 様式24HF1 are different tables despite their similar
                    ' names, and no flag is taken from the joined row.
                    Dim w24A039該当_1 As Decimal = If(w24H041_1 = 1, drSELECT("tb2_A03901"), 0)
                    ' Example: flags 1, 1, 1 and 1 put all four A039 counts into 該当. With counts
                    ' 3, 4, 5 and 6 the first half adds 18 to A501, and every 非該当 line of this
                    ' block gives 0.
                    Dim w24A039該当_2 As Decimal = If(w24H041_2 = 1, drSELECT("tb2_A03902"), 0)
                    Dim w24A039該当_3 As Decimal = If(w24H041_3 = 1, drSELECT("tb2_A03903"), 0)
                    Dim w24A039該当_4 As Decimal = If(w24H041_4 = 1, drSELECT("tb2_A03904"), 0)
                    Dim w24A039非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, drSELECT("tb2_A03901"), 0)
                    Dim w24A039非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, drSELECT("tb2_A03902"), 0)
                    Dim w24A039非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, drSELECT("tb2_A03903"), 0)
                    Dim w24A039非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, drSELECT("tb2_A03904"), 0)
                    ' A040 shares the A039 flag tests, so A502 and A512 sum exactly the slots
                    ' counted in A501 and A511.
                    Dim w24A040該当_1 As Decimal = If(w24H041_1 = 1, drSELECT("tb2_A04001"), 0)
                    Dim w24A040該当_2 As Decimal = If(w24H041_2 = 1, drSELECT("tb2_A04002"), 0)
                    Dim w24A040該当_3 As Decimal = If(w24H041_3 = 1, drSELECT("tb2_A04003"), 0)
                    Dim w24A040該当_4 As Decimal = If(w24H041_4 = 1, drSELECT("tb2_A04004"), 0)
                    Dim w24A040非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, drSELECT("tb2_A04001"), 0)
                    Dim w24A040非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, drSELECT("tb2_A04002"), 0)
                    Dim w24A040非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, drSELECT("tb2_A04003"), 0)
                    Dim w24A040非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, drSELECT("tb2_A04004"), 0)
                    ' The 様式24 item values come from 様式24HF01 (H017, H018, H019) and 様式24HF012
                    ' (H057, H058, H059), split by the 様式24HF01 flags.
                    Dim w24H017_1 As Decimal = Refer2("様式24HF01", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H017_2 As Decimal = Refer2("様式24HF01", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H017_3 As Decimal = Refer2("様式24HF01", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H017_4 As Decimal = Refer2("様式24HF01", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' H057, H058 and H059 for 様式24 come from 様式24HF012 and are routed by the
                    ' 様式24HF01 flags.
                    Dim w24H057_1 As Decimal = Refer2("様式24HF012", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H057_2 As Decimal = Refer2("様式24HF012", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H057_3 As Decimal = Refer2("様式24HF012", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H057_4 As Decimal = Refer2("様式24HF012", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H018_1 As Decimal = Refer2("様式24HF01", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H018_2 As Decimal = Refer2("様式24HF01", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H018_3 As Decimal = Refer2("様式24HF01", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H018_4 As Decimal = Refer2("様式24HF01", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H058_1 As Decimal = Refer2("様式24HF012", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H058_2 As Decimal = Refer2("様式24HF012", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H058_3 As Decimal = Refer2("様式24HF012", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H058_4 As Decimal = Refer2("様式24HF012", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H019_1 As Decimal = Refer2("様式24HF01", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H019_2 As Decimal = Refer2("様式24HF01", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H019_3 As Decimal = Refer2("様式24HF01", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H019_4 As Decimal = Refer2("様式24HF01", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H059_1 As Decimal = Refer2("様式24HF012", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H059_2 As Decimal = Refer2("様式24HF012", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H059_3 As Decimal = Refer2("様式24HF012", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24H059_4 As Decimal = Refer2("様式24HF012", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The 様式24 values are routed by w24H041_n. On the 該当 side their totals become
                    ' A344, A354, A364, A374, A384 and A394. On the 非該当 side they become A404,
                    ' A414, A424 and A434.
                    Dim w24H017該当_1 As Decimal = If(w24H041_1 = 1, w24H017_1, 0)
                    Dim w24H017該当_2 As Decimal = If(w24H041_2 = 1, w24H017_2, 0)
                    Dim w24H017該当_3 As Decimal = If(w24H041_3 = 1, w24H017_3, 0)
                    Dim w24H017該当_4 As Decimal = If(w24H041_4 = 1, w24H017_4, 0)
                    Dim w24H017非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, w24H017_1, 0)
                    Dim w24H017非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, w24H017_2, 0)
                    Dim w24H017非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, w24H017_3, 0)
                    Dim w24H017非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, w24H017_4, 0)
                    Dim w24H057該当_1 As Decimal = If(w24H041_1 = 1, w24H057_1, 0)
                    Dim w24H057該当_2 As Decimal = If(w24H041_2 = 1, w24H057_2, 0)
                    Dim w24H057該当_3 As Decimal = If(w24H041_3 = 1, w24H057_3, 0)
                    Dim w24H057該当_4 As Decimal = If(w24H041_4 = 1, w24H057_4, 0)
                    Dim w24H057非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, w24H057_1, 0)
                    Dim w24H057非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, w24H057_2, 0)
                    Dim w24H057非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, w24H057_3, 0)
                    Dim w24H057非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, w24H057_4, 0)
                    Dim w24H018該当_1 As Decimal = If(w24H041_1 = 1, w24H018_1, 0)
                    Dim w24H018該当_2 As Decimal = If(w24H041_2 = 1, w24H018_2, 0)
                    Dim w24H018該当_3 As Decimal = If(w24H041_3 = 1, w24H018_3, 0)
                    Dim w24H018該当_4 As Decimal = If(w24H041_4 = 1, w24H018_4, 0)
                    Dim w24H018非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, w24H018_1, 0)
                    Dim w24H018非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, w24H018_2, 0)
                    Dim w24H018非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, w24H018_3, 0)
                    Dim w24H018非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, w24H018_4, 0)
                    Dim w24H058該当_1 As Decimal = If(w24H041_1 = 1, w24H058_1, 0)
                    Dim w24H058該当_2 As Decimal = If(w24H041_2 = 1, w24H058_2, 0)
                    Dim w24H058該当_3 As Decimal = If(w24H041_3 = 1, w24H058_3, 0)
                    Dim w24H058該当_4 As Decimal = If(w24H041_4 = 1, w24H058_4, 0)
                    Dim w24H058非該当_1 As Decimal = If(w24H041_1 = 2 Or w24H041_1 = 3, w24H058_1, 0)
                    Dim w24H058非該当_2 As Decimal = If(w24H041_2 = 2 Or w24H041_2 = 3, w24H058_2, 0)
                    Dim w24H058非該当_3 As Decimal = If(w24H041_3 = 2 Or w24H041_3 = 3, w24H058_3, 0)
                    Dim w24H058非該当_4 As Decimal = If(w24H041_4 = 2 Or w24H041_4 = 3, w24H058_4, 0)
                    Dim w24H019該当_1 As Decimal = If(w24H041_1 = 1, w24H019_1, 0)
                    Dim w24H019該当_2 As Decimal = If(w24H041_2 = 1, w24H019_2, 0)
                    Dim w24H019該当_3 As Decimal = If(w24H041_3 = 1, w24H019_3, 0)
                    Dim w24H019該当_4 As Decimal = If(w24H041_4 = 1, w24H019_4, 0)
                    Dim w24H059該当_1 As Decimal = If(w24H041_1 = 1, w24H059_1, 0)
                    Dim w24H059該当_2 As Decimal = If(w24H041_2 = 1, w24H059_2, 0)
                    Dim w24H059該当_3 As Decimal = If(w24H041_3 = 1, w24H059_3, 0)
                    Dim w24H059該当_4 As Decimal = If(w24H041_4 = 1, w24H059_4, 0)

                    '様式２４N
                    Dim w24NH041_1 As Decimal = Refer2("様式24HF01N", "H04101", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH041_2 As Decimal = Refer2("様式24HF01N", "H04102", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH041_3 As Decimal = Refer2("様式24HF01N", "H04103", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH041_4 As Decimal = Refer2("様式24HF01N", "H04104", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N counts for 様式24 are columns A039/A040 of 様式24HF1N, gated by the
                    ' 様式24HF01N flags.
                    Dim w24NA039該当_1 As Decimal = If(w24NH041_1 = 1, Refer2("様式24HF1N", "A03901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' 様式24HF1N supplies the N counts and sums of all four blocks: A031/A032 for
                    ' 様式21, A037/A038 for 様式22, A034/A035 for 様式23 and these A039/A040 for 様式24.
                    ' This mirrors what the joined 様式24HF1 row supplies for the first half.
                    Dim w24NA039該当_2 As Decimal = If(w24NH041_2 = 1, Refer2("様式24HF1N", "A03902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039該当_3 As Decimal = If(w24NH041_3 = 1, Refer2("様式24HF1N", "A03903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039該当_4 As Decimal = If(w24NH041_4 = 1, Refer2("様式24HF1N", "A03904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, Refer2("様式24HF1N", "A03901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, Refer2("様式24HF1N", "A03902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, Refer2("様式24HF1N", "A03903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA039非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, Refer2("様式24HF1N", "A03904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040該当_1 As Decimal = If(w24NH041_1 = 1, Refer2("様式24HF1N", "A04001", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040該当_2 As Decimal = If(w24NH041_2 = 1, Refer2("様式24HF1N", "A04002", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040該当_3 As Decimal = If(w24NH041_3 = 1, Refer2("様式24HF1N", "A04003", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040該当_4 As Decimal = If(w24NH041_4 = 1, Refer2("様式24HF1N", "A04004", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, Refer2("様式24HF1N", "A04001", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, Refer2("様式24HF1N", "A04002", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, Refer2("様式24HF1N", "A04003", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    Dim w24NA040非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, Refer2("様式24HF1N", "A04004", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, ""), 0)
                    ' The N item values for 様式24 come from 様式24HF01N and 様式24HF012N and are split
                    ' by the 様式24HF01N flags.
                    Dim w24NH017_1 As Decimal = Refer2("様式24HF01N", "H01701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH017_2 As Decimal = Refer2("様式24HF01N", "H01702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH017_3 As Decimal = Refer2("様式24HF01N", "H01703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH017_4 As Decimal = Refer2("様式24HF01N", "H01704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH057_1 As Decimal = Refer2("様式24HF012N", "H05701", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH057_2 As Decimal = Refer2("様式24HF012N", "H05702", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH057_3 As Decimal = Refer2("様式24HF012N", "H05703", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH057_4 As Decimal = Refer2("様式24HF012N", "H05704", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH018_1 As Decimal = Refer2("様式24HF01N", "H01801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH018_2 As Decimal = Refer2("様式24HF01N", "H01802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH018_3 As Decimal = Refer2("様式24HF01N", "H01803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH018_4 As Decimal = Refer2("様式24HF01N", "H01804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH058_1 As Decimal = Refer2("様式24HF012N", "H05801", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH058_2 As Decimal = Refer2("様式24HF012N", "H05802", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH058_3 As Decimal = Refer2("様式24HF012N", "H05803", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH058_4 As Decimal = Refer2("様式24HF012N", "H05804", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH019_1 As Decimal = Refer2("様式24HF01N", "H01901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH019_2 As Decimal = Refer2("様式24HF01N", "H01902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH019_3 As Decimal = Refer2("様式24HF01N", "H01903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH019_4 As Decimal = Refer2("様式24HF01N", "H01904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH059_1 As Decimal = Refer2("様式24HF012N", "H05901", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH059_2 As Decimal = Refer2("様式24HF012N", "H05902", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH059_3 As Decimal = Refer2("様式24HF012N", "H05903", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    Dim w24NH059_4 As Decimal = Refer2("様式24HF012N", "H05904", "年度 = '" & wkﾈﾝﾄﾞ & "' And 都道府県番号 = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And 保険者番号 = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                    ' The N values of 様式24 are routed by w24NH041_n and, like the other N
                    ' sections, are added into the same totals as the first half.
                    Dim w24NH017該当_1 As Decimal = If(w24NH041_1 = 1, w24NH017_1, 0)
                    Dim w24NH017該当_2 As Decimal = If(w24NH041_2 = 1, w24NH017_2, 0)
                    Dim w24NH017該当_3 As Decimal = If(w24NH041_3 = 1, w24NH017_3, 0)
                    Dim w24NH017該当_4 As Decimal = If(w24NH041_4 = 1, w24NH017_4, 0)
                    Dim w24NH017非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, w24NH017_1, 0)
                    Dim w24NH017非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, w24NH017_2, 0)
                    Dim w24NH017非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, w24NH017_3, 0)
                    Dim w24NH017非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, w24NH017_4, 0)
                    Dim w24NH057該当_1 As Decimal = If(w24NH041_1 = 1, w24NH057_1, 0)
                    Dim w24NH057該当_2 As Decimal = If(w24NH041_2 = 1, w24NH057_2, 0)
                    Dim w24NH057該当_3 As Decimal = If(w24NH041_3 = 1, w24NH057_3, 0)
                    Dim w24NH057該当_4 As Decimal = If(w24NH041_4 = 1, w24NH057_4, 0)
                    Dim w24NH057非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, w24NH057_1, 0)
                    Dim w24NH057非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, w24NH057_2, 0)
                    Dim w24NH057非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, w24NH057_3, 0)
                    Dim w24NH057非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, w24NH057_4, 0)
                    Dim w24NH018該当_1 As Decimal = If(w24NH041_1 = 1, w24NH018_1, 0)
                    Dim w24NH018該当_2 As Decimal = If(w24NH041_2 = 1, w24NH018_2, 0)
                    Dim w24NH018該当_3 As Decimal = If(w24NH041_3 = 1, w24NH018_3, 0)
                    Dim w24NH018該当_4 As Decimal = If(w24NH041_4 = 1, w24NH018_4, 0)
                    Dim w24NH018非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, w24NH018_1, 0)
                    Dim w24NH018非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, w24NH018_2, 0)
                    Dim w24NH018非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, w24NH018_3, 0)
                    Dim w24NH018非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, w24NH018_4, 0)
                    Dim w24NH058該当_1 As Decimal = If(w24NH041_1 = 1, w24NH058_1, 0)
                    Dim w24NH058該当_2 As Decimal = If(w24NH041_2 = 1, w24NH058_2, 0)
                    Dim w24NH058該当_3 As Decimal = If(w24NH041_3 = 1, w24NH058_3, 0)
                    Dim w24NH058該当_4 As Decimal = If(w24NH041_4 = 1, w24NH058_4, 0)
                    Dim w24NH058非該当_1 As Decimal = If(w24NH041_1 = 2 Or w24NH041_1 = 3, w24NH058_1, 0)
                    Dim w24NH058非該当_2 As Decimal = If(w24NH041_2 = 2 Or w24NH041_2 = 3, w24NH058_2, 0)
                    Dim w24NH058非該当_3 As Decimal = If(w24NH041_3 = 2 Or w24NH041_3 = 3, w24NH058_3, 0)
                    Dim w24NH058非該当_4 As Decimal = If(w24NH041_4 = 2 Or w24NH041_4 = 3, w24NH058_4, 0)
                    Dim w24NH019該当_1 As Decimal = If(w24NH041_1 = 1, w24NH019_1, 0)
                    Dim w24NH019該当_2 As Decimal = If(w24NH041_2 = 1, w24NH019_2, 0)
                    Dim w24NH019該当_3 As Decimal = If(w24NH041_3 = 1, w24NH019_3, 0)
                    Dim w24NH019該当_4 As Decimal = If(w24NH041_4 = 1, w24NH019_4, 0)
                    Dim w24NH059該当_1 As Decimal = If(w24NH041_1 = 1, w24NH059_1, 0)
                    Dim w24NH059該当_2 As Decimal = If(w24NH041_2 = 1, w24NH059_2, 0)
                    Dim w24NH059該当_3 As Decimal = If(w24NH041_3 = 1, w24NH059_3, 0)
                    ' This closes the last N section. Every value the totals of all four blocks
                    ' need is now held in local variables. Apart from the 省令8条 lookup, what
                    ' remains for the row is arithmetic and the UPDATE.
                    Dim w24NH059該当_4 As Decimal = If(w24NH041_4 = 1, w24NH059_4, 0)

                    '集計（様式２１）
                    Dim wA411 As Decimal = w21A031該当_1 + w21A031該当_2 + w21A031該当_3 + w21A031該当_4 + (w21NA031該当_1 + w21NA031該当_2 + w21NA031該当_3 + w21NA031該当_4)
                    ' A412 is the numerator of A413. Example: first-half 該当 A032 values of 1000
                    ' and 0, plus an N value of 250, give 1250. If A411 is 0 but A412 is not, A412
                    ' is still written as summed, while A413 becomes 0.
                    Dim wA412 As Decimal = w21A032該当_1 + w21A032該当_2 + w21A032該当_3 + w21A032該当_4 + (w21NA032該当_1 + w21NA032該当_2 + w21NA032該当_3 + w21NA032該当_4)
                    ' The average is A412 divided by A411, rounded to a whole number half-to-even:
                    ' 1250 / 500 = 2.5 becomes 2, and 1750 / 500 = 3.5 becomes 4. When A411 is 0
                    ' the average is set to 0 instead of dividing, because Decimal division by
                    ' zero throws. Every weighted amount that uses A413 is then 0 as well.
                    Dim wA413 As Decimal = If(wA411 = 0, 0, Round(wA412 / wA411, 0, MidpointRounding.ToEven))
                    ' A014 adds the 該当 H017 values of the four first-half slots and the four N
                    ' slots. Example: 10 and 5 from 様式21HF1 plus 10 from 様式21HF1N give 25, the
                    ' count used in the A016 example below.
                    Dim wA014 As Decimal = w21H017該当_1 + w21H017該当_2 + w21H017該当_3 + w21H017該当_4 + (w21NH017該当_1 + w21NH017該当_2 + w21NH017該当_3 + w21NH017該当_4)
                    ' A fixed rate is written into its column on every run, replacing whatever was
                    ' stored. In all four blocks and both groups, 0.16 goes with the H017 and H057
                    ' counts, 0.15 with H018 and H058, and 0.14 with H019 and H059.
                    Dim wA015 As Decimal = 0.16D
                    ' The weighted amount multiplies the already rounded average, not the raw
                    ' quotient, and then rounds to whole units half-to-even. Example: A412 = 1250
                    ' and A411 = 500 give A413 = 2. With A014 = 25 the amount is 2 × 25 × 0.16 =
                    ' 8, whereas the unrounded 2.5 would have given 10.
                    Dim wA016 As Decimal = Round(wA413 * wA014 * wA015, 0, MidpointRounding.ToEven)
                    ' A024 totals 該当 H018 in the same way and is weighted with 0.15.
                    Dim wA024 As Decimal = w21H018該当_1 + w21H018該当_2 + w21H018該当_3 + w21H018該当_4 + (w21NH018該当_1 + w21NH018該当_2 + w21NH018該当_3 + w21NH018該当_4)
                    ' Every rate is a Decimal literal, so 0.15 is held exactly, and a product
                    ' lands exactly on .5 when the numbers call for it. With Double the same
                    ' product could sit a hair off the midpoint and round the other way.
                    Dim wA025 As Decimal = 0.15D
                    ' The final rounding is half-to-even. Example: A413 = 1 with A024 = 30 gives 1
                    ' × 30 × 0.15 = 4.5, which rounds to 4. With A024 = 10, the 1.5 rounds to 2.
                    Dim wA026 As Decimal = Round(wA413 * wA024 * wA025, 0, MidpointRounding.ToEven)
                    ' A284 is the 該当 H019 total of both halves and the block's only H019 figure.
                    ' Besides the H017 and H018 counts, it is the one count added into A054.
                    Dim wA284 As Decimal = w21H019該当_1 + w21H019該当_2 + w21H019該当_3 + w21H019該当_4 + (w21NH019該当_1 + w21NH019該当_2 + w21NH019該当_3 + w21NH019該当_4)
                    ' An example for the 0.14 rate: A413 = 3 and A284 = 10 give 3 × 10 × 0.14 =
                    ' 4.2, which rounds to 4.
                    Dim wA285 As Decimal = 0.14D
                    ' A286 is the H019 amount added into A056 together with the four H017 and H018
                    ' amounts.
                    Dim wA286 As Decimal = Round(wA413 * wA284 * wA285, 0, MidpointRounding.ToEven)
                    ' A164 is the 該当 H057 total, weighted at 0.16 like H017.
                    Dim wA164 As Decimal = w21H057該当_1 + w21H057該当_2 + w21H057該当_3 + w21H057該当_4 + (w21NH057該当_1 + w21NH057該当_2 + w21NH057該当_3 + w21NH057該当_4)
                    Dim wA165 As Decimal = 0.16D
                    ' Example: A413 = 2 and A164 = 7 give 2 × 7 × 0.16 = 2.24, which is written as
                    ' 2.
                    Dim wA166 As Decimal = Round(wA413 * wA164 * wA165, 0, MidpointRounding.ToEven)
                    Dim wA174 As Decimal = w21H058該当_1 + w21H058該当_2 + w21H058該当_3 + w21H058該当_4 + (w21NH058該当_1 + w21NH058該当_2 + w21NH058該当_3 + w21NH058該当_4)
                    Dim wA175 As Decimal = 0.15D
                    ' An example at a midpoint: A413 = 5 and A174 = 6 give 5 × 6 × 0.15 = 4.5,
                    ' which half-to-even rounding turns into 4, not 5.
                    Dim wA176 As Decimal = Round(wA413 * wA174 * wA175, 0, MidpointRounding.ToEven)
                    ' A294 is the 該当 H059 total. Its amount A296 is written back but is not added
                    ' into A056.
                    Dim wA294 As Decimal = w21H059該当_1 + w21H059該当_2 + w21H059該当_3 + w21H059該当_4 + (w21NH059該当_1 + w21NH059該当_2 + w21NH059該当_3 + w21NH059該当_4)
                    Dim wA295 As Decimal = 0.14D
                    Dim wA296 As Decimal = Round(wA413 * wA294 * wA295, 0, MidpointRounding.ToEven)
                    ' A421 pools flags 2 and 3 from both halves. In the routing example with flags
                    ' 1, 2, 3 and 0 and counts 100 to 400, the first half alone gives 200 + 300 =
                    ' 500.
                    Dim wA421 As Decimal = w21A031非該当_1 + w21A031非該当_2 + w21A031非該当_3 + w21A031非該当_4 + (w21NA031非該当_1 + w21NA031非該当_2 + w21NA031非該当_3 + w21NA031非該当_4)
                    ' A422 sums the 非該当 A032 values over the same slots and is the numerator of
                    ' A423.
                    Dim wA422 As Decimal = w21A032非該当_1 + w21A032非該当_2 + w21A032非該当_3 + w21A032非該当_4 + (w21NA032非該当_1 + w21NA032非該当_2 + w21NA032非該当_3 + w21NA032非該当_4)
                    ' The 非該当 average uses only slots flagged 2 or 3 and has its own zero guard. A
                    ' block with no such slots writes 0 for A423 and for A036, A046, A186 and
                    ' A196, even when the 該当 side has data.
                    Dim wA423 As Decimal = If(wA421 = 0, 0, Round(wA422 / wA421, 0, MidpointRounding.ToEven))
                    ' There is no 非該当 counterpart of A284 or A294, because H019 and H059 are taken
                    ' only for 該当 slots. The 非該当 side of this block has four weighted amounts, not
                    ' six.
                    Dim wA034 As Decimal = w21H017非該当_1 + w21H017非該当_2 + w21H017非該当_3 + w21H017非該当_4 + (w21NH017非該当_1 + w21NH017非該当_2 + w21NH017非該当_3 + w21NH017非該当_4)
                    ' The 非該当 H017 amount uses the same 0.16 rate as the 該当 one; only the weight
                    ' differs, A423 instead of A413.
                    Dim wA035 As Decimal = 0.16D
                    ' Example: A423 = 4 and A034 = 3 give 4 × 3 × 0.16 = 1.92, which rounds to 2.
                    Dim wA036 As Decimal = Round(wA423 * wA034 * wA035, 0, MidpointRounding.ToEven)
                    Dim wA044 As Decimal = w21H018非該当_1 + w21H018非該当_2 + w21H018非該当_3 + w21H018非該当_4 + (w21NH018非該当_1 + w21NH018非該当_2 + w21NH018非該当_3 + w21NH018非該当_4)
                    Dim wA045 As Decimal = 0.15D
                    ' A046 is the 非該当 H018 amount. When A423 is 0, as when no slot is flagged 2 or
                    ' 3, A046 is 0 whatever A044 holds.
                    Dim wA046 As Decimal = Round(wA423 * wA044 * wA045, 0, MidpointRounding.ToEven)
                    Dim wA184 As Decimal = w21H057非該当_1 + w21H057非該当_2 + w21H057非該当_3 + w21H057非該当_4 + (w21NH057非該当_1 + w21NH057非該当_2 + w21NH057非該当_3 + w21NH057非該当_4)
                    Dim wA185 As Decimal = 0.16D
                    ' A186 and the A196 below are the 非該当 H057 and H058 amounts. They are written
                    ' back but not added into A056.
                    Dim wA186 As Decimal = Round(wA423 * wA184 * wA185, 0, MidpointRounding.ToEven)
                    Dim wA194 As Decimal = w21H058非該当_1 + w21H058非該当_2 + w21H058非該当_3 + w21H058非該当_4 + (w21NH058非該当_1 + w21NH058非該当_2 + w21NH058非該当_3 + w21NH058非該当_4)
                    Dim wA195 As Decimal = 0.15D
                    Dim wA196 As Decimal = Round(wA423 * wA194 * wA195, 0, MidpointRounding.ToEven)
                    ' The combined count and sum add the two groups. Slots whose flag is outside 1
                    ' to 3 are therefore missing here as well; the combined figures are not a
                    ' plain sum of all four slots.
                    Dim wA431 As Decimal = wA411 + wA421
                    ' Continuing the combined example, A412 = 1250 and A422 = 100 give A432 =
                    ' 1350, the numerator of A433.
                    Dim wA432 As Decimal = wA412 + wA422
                    ' The combined average is recomputed from the summed totals, not from the two
                    ' group averages. Example: 該当 1250 / 500 and 非該当 100 / 100 give (1250 + 100) /
                    ' (500 + 100) = 2.25, which rounds to 2. Averaging the group averages 2 and 1
                    ' would give 1.5. A431 = 0 gives 0 here too.
                    Dim wA433 As Decimal = If(wA431 = 0, 0, Round(wA432 / wA431, 0, MidpointRounding.ToEven))
                    ' A054 totals the H017 and H018 counts of both groups plus the 該当 H019 count.
                    ' The H057, H058 and H059 counts (A164, A174, A184, A194, A294) are not
                    ' included. A056 below adds the matching weighted amounts in the same way.
                    Dim wA054 As Decimal = wA014 + wA024 + wA034 + wA044 + wA284
                    ' Each addend was rounded on its own, so A056 can differ from rounding the sum
                    ' of the unrounded products. Example: three amounts of 4.5 each round to 4,
                    ' giving 12, while 13.5 would round to 14.
                    Dim wA056 As Decimal = wA016 + wA026 + wA036 + wA046 + wA286

                    '集計（様式２２）
                    Dim wA441 As Decimal = w22A037該当_1 + w22A037該当_2 + w22A037該当_3 + w22A037該当_4 + (w22NA037該当_1 + w22NA037該当_2 + w22NA037該当_3 + w22NA037該当_4)
                    ' A442 is the 様式22 該当 sum of both halves and the numerator of A443.
                    Dim wA442 As Decimal = w22A038該当_1 + w22A038該当_2 + w22A038該当_3 + w22A038該当_4 + (w22NA038該当_1 + w22NA038該当_2 + w22NA038該当_3 + w22NA038該当_4)
                    ' A443 weights six 様式22 amounts: A116, A126, A306, A206, A216 and A316.
                    ' Example: A442 = 900 and A441 = 400 give 2.25, which rounds to 2. When A441 =
                    ' 0 the result is 0 and no division is done.
                    Dim wA443 As Decimal = If(wA441 = 0, 0, Round(wA442 / wA441, 0, MidpointRounding.ToEven))
                    ' A114 totals the 該当 H017 values of 様式22 from both halves.
                    Dim wA114 As Decimal = w22H017該当_1 + w22H017該当_2 + w22H017該当_3 + w22H017該当_4 + (w22NH017該当_1 + w22NH017該当_2 + w22NH017該当_3 + w22NH017該当_4)
                    Dim wA115 As Decimal = 0.16D
                    ' Example: A443 = 2 and A114 = 30 give 2 × 30 × 0.16 = 9.6, which is written
                    ' as 10.
                    Dim wA116 As Decimal = Round(wA443 * wA114 * wA115, 0, MidpointRounding.ToEven)
                    Dim wA124 As Decimal = w22H018該当_1 + w22H018該当_2 + w22H018該当_3 + w22H018該当_4 + (w22NH018該当_1 + w22NH018該当_2 + w22NH018該当_3 + w22NH018該当_4)
                    Dim wA125 As Decimal = 0.15D
                    Dim wA126 As Decimal = Round(wA443 * wA124 * wA125, 0, MidpointRounding.ToEven)
                    ' A304 is the 様式22 該当 H019 total, the H019 figure added into A154.
                    Dim wA304 As Decimal = w22H019該当_1 + w22H019該当_2 + w22H019該当_3 + w22H019該当_4 + (w22NH019該当_1 + w22NH019該当_2 + w22NH019該当_3 + w22NH019該当_4)
                    Dim wA305 As Decimal = 0.14D
                    ' Example: A443 = 2 and A304 = 9 give 2 × 9 × 0.14 = 2.52, which is written as
                    ' 3.
                    Dim wA306 As Decimal = Round(wA443 * wA304 * wA305, 0, MidpointRounding.ToEven)
                    ' A204 and the A214 below are the 該当 H057 and H058 totals of 様式22. Like A164
                    ' and A174 in 様式21, they stay out of A154 and A156.
                    Dim wA204 As Decimal = w22H057該当_1 + w22H057該当_2 + w22H057該当_3 + w22H057該当_4 + (w22NH057該当_1 + w22NH057該当_2 + w22NH057該当_3 + w22NH057該当_4)
                    Dim wA205 As Decimal = 0.16D
                    Dim wA206 As Decimal = Round(wA443 * wA204 * wA205, 0, MidpointRounding.ToEven)
                    Dim wA214 As Decimal = w22H058該当_1 + w22H058該当_2 + w22H058該当_3 + w22H058該当_4 + (w22NH058該当_1 + w22NH058該当_2 + w22NH058該当_3 + w22NH058該当_4)
                    Dim wA215 As Decimal = 0.15D
                    Dim wA216 As Decimal = Round(wA443 * wA214 * wA215, 0, MidpointRounding.ToEven)
                    ' A314 is the 該当 H059 total of 様式22. Only its own amount, A316, uses it.
                    Dim wA314 As Decimal = w22H059該当_1 + w22H059該当_2 + w22H059該当_3 + w22H059該当_4 + (w22NH059該当_1 + w22NH059該当_2 + w22NH059該当_3 + w22NH059該当_4)
                    Dim wA315 As Decimal = 0.14D
                    Dim wA316 As Decimal = Round(wA443 * wA314 * wA315, 0, MidpointRounding.ToEven)
                    ' A451 is the 様式22 非該当 count, pooled from flags 2 and 3 of both halves. In the
                    ' A037 example with flags 0, 1, 1 and 3, the first half gives 40.
                    Dim wA451 As Decimal = w22A037非該当_1 + w22A037非該当_2 + w22A037非該当_3 + w22A037非該当_4 + (w22NA037非該当_1 + w22NA037非該当_2 + w22NA037非該当_3 + w22NA037非該当_4)
                    Dim wA452 As Decimal = w22A038非該当_1 + w22A038非該当_2 + w22A038非該当_3 + w22A038非該当_4 + (w22NA038非該当_1 + w22NA038非該当_2 + w22NA038非該当_3 + w22NA038非該当_4)
                    ' The 様式22 非該当 average A453 feeds A136, A146, A226 and A236. As in 様式21, this
                    ' group has no H019 or H059 amount, and a zero count gives 0.
                    Dim wA453 As Decimal = If(wA451 = 0, 0, Round(wA452 / wA451, 0, MidpointRounding.ToEven))
                    ' A134 totals the 非該当 H017 values of 様式22 and is weighted by A453, not by
                    ' A443.
                    Dim wA134 As Decimal = w22H017非該当_1 + w22H017非該当_2 + w22H017非該当_3 + w22H017非該当_4 + (w22NH017非該当_1 + w22NH017非該当_2 + w22NH017非該当_3 + w22NH017非該当_4)
                    Dim wA135 As Decimal = 0.16D
                    ' Example: A453 = 3 and A134 = 5 give 3 × 5 × 0.16 = 2.4, which is written as
                    ' 2.
                    Dim wA136 As Decimal = Round(wA453 * wA134 * wA135, 0, MidpointRounding.ToEven)
                    Dim wA144 As Decimal = w22H018非該当_1 + w22H018非該当_2 + w22H018非該当_3 + w22H018非該当_4 + (w22NH018非該当_1 + w22NH018非該当_2 + w22NH018非該当_3 + w22NH018非該当_4)
                    Dim wA145 As Decimal = 0.15D
                    ' A146, and A226 and A236 below it, are the remaining 様式22 非該当 amounts. A146
                    ' enters A156; A226 and A236 do not.
                    Dim wA146 As Decimal = Round(wA453 * wA144 * wA145, 0, MidpointRounding.ToEven)
                    Dim wA224 As Decimal = w22H057非該当_1 + w22H057非該当_2 + w22H057非該当_3 + w22H057非該当_4 + (w22NH057非該当_1 + w22NH057非該当_2 + w22NH057非該当_3 + w22NH057非該当_4)
                    Dim wA225 As Decimal = 0.16D
                    Dim wA226 As Decimal = Round(wA453 * wA224 * wA225, 0, MidpointRounding.ToEven)
                    Dim wA234 As Decimal = w22H058非該当_1 + w22H058非該当_2 + w22H058非該当_3 + w22H058非該当_4 + (w22NH058非該当_1 + w22NH058非該当_2 + w22NH058非該当_3 + w22NH058非該当_4)
                    Dim wA235 As Decimal = 0.15D
                    Dim wA236 As Decimal = Round(wA453 * wA234 * wA235, 0, MidpointRounding.ToEven)
                    ' A461–A463 combine both 様式22 groups in the same way as A431–A433, averaging
                    ' the summed totals.
                    Dim wA461 As Decimal = wA441 + wA451
                    ' A462 adds the two 様式22 sums and is the numerator of A463.
                    Dim wA462 As Decimal = wA442 + wA452
                    ' Example: A441 = 400, A451 = 100, A442 = 900 and A452 = 350 give 1250 / 500 =
                    ' 2.5, which rounds to the even 2.
                    Dim wA463 As Decimal = If(wA461 = 0, 0, Round(wA462 / wA461, 0, MidpointRounding.ToEven))
                    ' A154 and A156 are built like A054 and A056: H017 and H018 of both groups
                    ' plus the 該当 H019, with the H057, H058 and H059 amounts left out.
                    Dim wA154 As Decimal = wA114 + wA124 + wA134 + wA144 + wA304
                    ' Example: A116 = 10, A126 = 4, A136 = 2, A146 = 1 and A306 = 3 give A156 =
                    ' 20.
                    Dim wA156 As Decimal = wA116 + wA126 + wA136 + wA146 + wA306

                    '集計（様式２３）
                    Dim wA471 As Decimal = w23A034該当_1 + w23A034該当_2 + w23A034該当_3 + w23A034該当_4 + (w23NA034該当_1 + w23NA034該当_2 + w23NA034該当_3 + w23NA034該当_4)
                    ' A472 is the 様式23 該当 sum of both halves and the numerator of A473.
                    Dim wA472 As Decimal = w23A035該当_1 + w23A035該当_2 + w23A035該当_3 + w23A035該当_4 + (w23NA035該当_1 + w23NA035該当_2 + w23NA035該当_3 + w23NA035該当_4)
                    ' A473 weights A066, A076, A326, A246, A256 and A336. Example: A472 = 700 and
                    ' A471 = 200 give 3.5, which rounds to 4.
                    Dim wA473 As Decimal = If(wA471 = 0, 0, Round(wA472 / wA471, 0, MidpointRounding.ToEven))
                    Dim wA064 As Decimal = w23H017該当_1 + w23H017該当_2 + w23H017該当_3 + w23H017該当_4 + (w23NH017該当_1 + w23NH017該当_2 + w23NH017該当_3 + w23NH017該当_4)
                    Dim wA065 As Decimal = 0.16D
                    ' Example: A473 = 4 and A064 = 5 give 4 × 5 × 0.16 = 3.2, which is written as
                    ' 3.
                    Dim wA066 As Decimal = Round(wA473 * wA064 * wA065, 0, MidpointRounding.ToEven)
                    Dim wA074 As Decimal = w23H018該当_1 + w23H018該当_2 + w23H018該当_3 + w23H018該当_4 + (w23NH018該当_1 + w23NH018該当_2 + w23NH018該当_3 + w23NH018該当_4)
                    Dim wA075 As Decimal = 0.15D
                    Dim wA076 As Decimal = Round(wA473 * wA074 * wA075, 0, MidpointRounding.ToEven)
                    ' A324 is the 様式23 該当 H019 total, the H019 figure added into A104.
                    Dim wA324 As Decimal = w23H019該当_1 + w23H019該当_2 + w23H019該当_3 + w23H019該当_4 + (w23NH019該当_1 + w23NH019該当_2 + w23NH019該当_3 + w23NH019該当_4)
                    Dim wA325 As Decimal = 0.14D
                    Dim wA326 As Decimal = Round(wA473 * wA324 * wA325, 0, MidpointRounding.ToEven)
                    ' A244 and the following A254 and A334 are the 該当 H057, H058 and H059 totals
                    ' of 様式23. None of them enters A104 or A106.
                    Dim wA244 As Decimal = w23H057該当_1 + w23H057該当_2 + w23H057該当_3 + w23H057該当_4 + (w23NH057該当_1 + w23NH057該当_2 + w23NH057該当_3 + w23NH057該当_4)
                    Dim wA245 As Decimal = 0.16D
                    Dim wA246 As Decimal = Round(wA473 * wA244 * wA245, 0, MidpointRounding.ToEven)
                    Dim wA254 As Decimal = w23H058該当_1 + w23H058該当_2 + w23H058該当_3 + w23H058該当_4 + (w23NH058該当_1 + w23NH058該当_2 + w23NH058該当_3 + w23NH058該当_4)
                    Dim wA255 As Decimal = 0.15D
                    Dim wA256 As Decimal = Round(wA473 * wA254 * wA255, 0, MidpointRounding.ToEven)
                    Dim wA334 As Decimal = w23H059該当_1 + w23H059該当_2 + w23H059該当_3 + w23H059該当_4 + (w23NH059該当_1 + w23NH059該当_2 + w23NH059該当_3 + w23NH059該当_4)
                    Dim wA335 As Decimal = 0.14D
                    Dim wA336 As Decimal = Round(wA473 * wA334 * wA335, 0, MidpointRounding.ToEven)
                    ' A481 is the 様式23 非該当 count. In the A034 example with flags 2, 2, 1 and 1,
                    ' the first half gives 5 + 6 = 11.
                    Dim wA481 As Decimal = w23A034非該当_1 + w23A034非該当_2 + w23A034非該当_3 + w23A034非該当_4 + (w23NA034非該当_1 + w23NA034非該当_2 + w23NA034非該当_3 + w23NA034非該当_4)
                    Dim wA482 As Decimal = w23A035非該当_1 + w23A035非該当_2 + w23A035非該当_3 + w23A035非該当_4 + (w23NA035非該当_1 + w23NA035非該当_2 + w23NA035非該当_3 + w23NA035非該当_4)
                    ' The 様式23 非該当 average A483 feeds A086, A096, A266 and A276, with its own zero
                    ' guard.
                    Dim wA483 As Decimal = If(wA481 = 0, 0, Round(wA482 / wA481, 0, MidpointRounding.ToEven))
                    ' A084 totals the 非該当 H017 values of 様式23 and is weighted by A483.
                    Dim wA084 As Decimal = w23H017非該当_1 + w23H017非該当_2 + w23H017非該当_3 + w23H017非該当_4 + (w23NH017非該当_1 + w23NH017非該当_2 + w23NH017非該当_3 + w23NH017非該当_4)
                    Dim wA085 As Decimal = 0.16D
                    Dim wA086 As Decimal = Round(wA483 * wA084 * wA085, 0, MidpointRounding.ToEven)
                    Dim wA094 As Decimal = w23H018非該当_1 + w23H018非該当_2 + w23H018非該当_3 + w23H018非該当_4 + (w23NH018非該当_1 + w23NH018非該当_2 + w23NH018非該当_3 + w23NH018非該当_4)
                    Dim wA095 As Decimal = 0.15D
                    ' Example: A483 = 2 and A094 = 15 give 2 × 15 × 0.15 = 4.5, a midpoint, which
                    ' is written as 4.
                    Dim wA096 As Decimal = Round(wA483 * wA094 * wA095, 0, MidpointRounding.ToEven)
                    Dim wA264 As Decimal = w23H057非該当_1 + w23H057非該当_2 + w23H057非該当_3 + w23H057非該当_4 + (w23NH057非該当_1 + w23NH057非該当_2 + w23NH057非該当_3 + w23NH057非該当_4)
                    Dim wA265 As Decimal = 0.16D
                    Dim wA266 As Decimal = Round(wA483 * wA264 * wA265, 0, MidpointRounding.ToEven)
                    Dim wA274 As Decimal = w23H058非該当_1 + w23H058非該当_2 + w23H058非該当_3 + w23H058非該当_4 + (w23NH058非該当_1 + w23NH058非該当_2 + w23NH058非該当_3 + w23NH058非該当_4)
                    Dim wA275 As Decimal = 0.15D
                    Dim wA276 As Decimal = Round(wA483 * wA274 * wA275, 0, MidpointRounding.ToEven)
                    ' A491–A493 combine both 様式23 groups from the summed totals.
                    Dim wA491 As Decimal = wA471 + wA481
                    ' A492 adds the two 様式23 sums and is the numerator of A493.
                    Dim wA492 As Decimal = wA472 + wA482
                    ' Example: A491 = 15 and A492 = 50 give 3.33…, which rounds to 3. When A491 =
                    ' 0 the result is 0.
                    Dim wA493 As Decimal = If(wA491 = 0, 0, Round(wA492 / wA491, 0, MidpointRounding.ToEven))
                    ' A104 and A106 follow the same composition as A054 and A056, using the 様式23
                    ' counts and amounts.
                    Dim wA104 As Decimal = wA064 + wA074 + wA084 + wA094 + wA324
                    ' A106 adds A066, A076, A086, A096 and A326, each already rounded. A246, A256,
                    ' A266, A276 and A336 are left out.
                    Dim wA106 As Decimal = wA066 + wA076 + wA086 + wA096 + wA326

                    '集計（様式２４）
                    Dim wA501 As Decimal = w24A039該当_1 + w24A039該当_2 + w24A039該当_3 + w24A039該当_4 + (w24NA039該当_1 + w24NA039該当_2 + w24NA039該当_3 + w24NA039該当_4)
                    ' A502 is the 様式24 該当 sum of both halves and the numerator of A503.
                    Dim wA502 As Decimal = w24A040該当_1 + w24A040該当_2 + w24A040該当_3 + w24A040該当_4 + (w24NA040該当_1 + w24NA040該当_2 + w24NA040該当_3 + w24NA040該当_4)
                    ' A503 weights A346, A356, A366, A376, A386 and A396. Example: A502 = 450 and
                    ' A501 = 100 give 4.5, which rounds to the even 4.
                    Dim wA503 As Decimal = If(wA501 = 0, 0, Round(wA502 / wA501, 0, MidpointRounding.ToEven))
                    Dim wA344 As Decimal = w24H017該当_1 + w24H017該当_2 + w24H017該当_3 + w24H017該当_4 + (w24NH017該当_1 + w24NH017該当_2 + w24NH017該当_3 + w24NH017該当_4)
                    Dim wA345 As Decimal = 0.16D
                    ' Example: A503 = 4 and A344 = 10 give 4 × 10 × 0.16 = 6.4, which is written
                    ' as 6.
                    Dim wA346 As Decimal = Round(wA503 * wA344 * wA345, 0, MidpointRounding.ToEven)
                    Dim wA354 As Decimal = w24H018該当_1 + w24H018該当_2 + w24H018該当_3 + w24H018該当_4 + (w24NH018該当_1 + w24NH018該当_2 + w24NH018該当_3 + w24NH018該当_4)
                    Dim wA355 As Decimal = 0.15D
                    Dim wA356 As Decimal = Round(wA503 * wA354 * wA355, 0, MidpointRounding.ToEven)
                    ' A364 is the 様式24 該当 H019 total and is added into A444 as the block's H019
                    ' figure.
                    Dim wA364 As Decimal = w24H019該当_1 + w24H019該当_2 + w24H019該当_3 + w24H019該当_4 + (w24NH019該当_1 + w24NH019該当_2 + w24NH019該当_3 + w24NH019該当_4)
                    Dim wA365 As Decimal = 0.14D
                    Dim wA366 As Decimal = Round(wA503 * wA364 * wA365, 0, MidpointRounding.ToEven)
                    ' A374, and A384 and A394 below it, are the 該当 H057, H058 and H059 totals of
                    ' 様式24. They stay out of A444 and A446.
                    Dim wA374 As Decimal = w24H057該当_1 + w24H057該当_2 + w24H057該当_3 + w24H057該当_4 + (w24NH057該当_1 + w24NH057該当_2 + w24NH057該当_3 + w24NH057該当_4)
                    Dim wA375 As Decimal = 0.16D
                    Dim wA376 As Decimal = Round(wA503 * wA374 * wA375, 0, MidpointRounding.ToEven)
                    Dim wA384 As Decimal = w24H058該当_1 + w24H058該当_2 + w24H058該当_3 + w24H058該当_4 + (w24NH058該当_1 + w24NH058該当_2 + w24NH058該当_3 + w24NH058該当_4)
                    Dim wA385 As Decimal = 0.15D
                    Dim wA386 As Decimal = Round(wA503 * wA384 * wA385, 0, MidpointRounding.ToEven)
                    Dim wA394 As Decimal = w24H059該当_1 + w24H059該当_2 + w24H059該当_3 + w24H059該当_4 + (w24NH059該当_1 + w24NH059該当_2 + w24NH059該当_3 + w24NH059該当_4)
                    Dim wA395 As Decimal = 0.14D
                    Dim wA396 As Decimal = Round(wA503 * wA394 * wA395, 0, MidpointRounding.ToEven)
                    ' A511 is the 様式24 非該当 count, pooled from flags 2 and 3 of both halves.
                    Dim wA511 As Decimal = w24A039非該当_1 + w24A039非該当_2 + w24A039非該当_3 + w24A039非該当_4 + (w24NA039非該当_1 + w24NA039非該当_2 + w24NA039非該当_3 + w24NA039非該当_4)
                    ' A512 is the matching 非該当 sum and the numerator of A513.
                    Dim wA512 As Decimal = w24A040非該当_1 + w24A040非該当_2 + w24A040非該当_3 + w24A040非該当_4 + (w24NA040非該当_1 + w24NA040非該当_2 + w24NA040非該当_3 + w24NA040非該当_4)
                    ' The 様式24 非該当 average A513 feeds A406, A416, A426 and A436, with its own zero
                    ' guard.
                    Dim wA513 As Decimal = If(wA511 = 0, 0, Round(wA512 / wA511, 0, MidpointRounding.ToEven))
                    ' A404 totals the 非該当 H017 values of 様式24 and is weighted by A513.
                    Dim wA404 As Decimal = w24H017非該当_1 + w24H017非該当_2 + w24H017非該当_3 + w24H017非該当_4 + (w24NH017非該当_1 + w24NH017非該当_2 + w24NH017非該当_3 + w24NH017非該当_4)
                    Dim wA405 As Decimal = 0.16D
                    ' Example: A513 = 5 and A404 = 2 give 5 × 2 × 0.16 = 1.6, which is written as
                    ' 2.
                    Dim wA406 As Decimal = Round(wA513 * wA404 * wA405, 0, MidpointRounding.ToEven)
                    ' A414, A424 and A434 here are 様式24 非該当 counts for H018, H057 and H058. They
                    ' are separate columns from A411–A413, A421–A423 and A431–A433 of 様式21,
                    ' despite the close numbers. Both sets are written by the same UPDATE, so a
                    ' mix-up would silently overwrite one block with the other.
                    Dim wA414 As Decimal = w24H018非該当_1 + w24H018非該当_2 + w24H018非該当_3 + w24H018非該当_4 + (w24NH018非該当_1 + w24NH018非該当_2 + w24NH018非該当_3 + w24NH018非該当_4)
                    Dim wA415 As Decimal = 0.15D
                    ' A416 is the 非該当 H018 amount, and it is added into A446. A426 and A436 below
                    ' are not.
                    Dim wA416 As Decimal = Round(wA513 * wA414 * wA415, 0, MidpointRounding.ToEven)
                    Dim wA424 As Decimal = w24H057非該当_1 + w24H057非該当_2 + w24H057非該当_3 + w24H057非該当_4 + (w24NH057非該当_1 + w24NH057非該当_2 + w24NH057非該当_3 + w24NH057非該当_4)
                    Dim wA425 As Decimal = 0.16D
                    Dim wA426 As Decimal = Round(wA513 * wA424 * wA425, 0, MidpointRounding.ToEven)
                    Dim wA434 As Decimal = w24H058非該当_1 + w24H058非該当_2 + w24H058非該当_3 + w24H058非該当_4 + (w24NH058非該当_1 + w24NH058非該当_2 + w24NH058非該当_3 + w24NH058非該当_4)
                    Dim wA435 As Decimal = 0.15D
                    ' Example: A513 = 2 and A434 = 25 give 2 × 25 × 0.15 = 7.5, which rounds to
                    ' the even 8.
                    Dim wA436 As Decimal = Round(wA513 * wA434 * wA435, 0, MidpointRounding.ToEven)
                    ' A521–A523 combine both 様式24 groups from the summed totals.
                    Dim wA521 As Decimal = wA501 + wA511
                    ' A522 adds the two 様式24 sums and is the numerator of A523.
                    Dim wA522 As Decimal = wA502 + wA512
                    ' Example: A521 = 300 and A522 = 1050 give 3.5, which rounds to 4.
                    Dim wA523 As Decimal = If(wA521 = 0, 0, Round(wA522 / wA521, 0, MidpointRounding.ToEven))
                    ' A444 and A446 are the 様式24 totals and are separate from A441–A443 of the
                    ' 様式22 block. They are built like A054: H017 and H018 of both groups, plus the
                    ' 該当 H019.
                    Dim wA444 As Decimal = wA344 + wA354 + wA364 + wA404 + wA414
                    ' A446 adds amounts that were each rounded already. Example: A346 = 6, A356 =
                    ' 3, A366 = 1, A406 = 2 and A416 = 0 give 12.
                    Dim wA446 As Decimal = wA346 + wA356 + wA366 + wA406 + wA416

                    '更新処理
                    strSQL2 = "UPDATE 様式24HF2 SET "
                    ' Decimal values are turned into SQL text by VB's string conversion, which
                    ' uses the current culture's number format. The statement relies on a culture
                    ' that writes the decimal point as '.', so that a rate such as 0.16 stays a
                    ' single numeric literal.
                    strSQL2 = strSQL2 & " A411 =  " & wA411
                    ' Each SET term pairs a column with the variable of the same name. The
                    ' compiler cannot check inside the text, so a term that names one column but
                    ' appends another variable writes the wrong figure without any error.
                    strSQL2 = strSQL2 & ",A412 =  " & wA412
                    ' A413 and the other averages were rounded to zero decimal places before this
                    ' point, as were the amounts. The rates keep their two decimal places.
                    strSQL2 = strSQL2 & ",A413 =  " & wA413
                    strSQL2 = strSQL2 & ",A014 =  " & wA014
                    ' With wA015 = 0.16D, this term appends ,A015 =  0.16 to the statement when
                    ' the culture writes a point as the decimal separator.
                    strSQL2 = strSQL2 & ",A015 =  " & wA015
                    strSQL2 = strSQL2 & ",A016 =  " & wA016
                    strSQL2 = strSQL2 & ",A024 =  " & wA024
                    strSQL2 = strSQL2 & ",A025 =  " & wA025
                    strSQL2 = strSQL2 & ",A026 =  " & wA026
                    strSQL2 = strSQL2 & ",A284 =  " & wA284
                    strSQL2 = strSQL2 & ",A285 =  " & wA285
                    strSQL2 = strSQL2 & ",A286 =  " & wA286
                    strSQL2 = strSQL2 & ",A164 =  " & wA164
                    strSQL2 = strSQL2 & ",A165 =  " & wA165
                    strSQL2 = strSQL2 & ",A166 =  " & wA166
                    strSQL2 = strSQL2 & ",A174 =  " & wA174
                    strSQL2 = strSQL2 & ",A175 =  " & wA175
                    strSQL2 = strSQL2 & ",A176 =  " & wA176
                    strSQL2 = strSQL2 & ",A294 =  " & wA294
                    strSQL2 = strSQL2 & ",A295 =  " & wA295
                    strSQL2 = strSQL2 & ",A296 =  " & wA296
                    ' The 様式21 非該当 terms follow, in the same order as they were computed above.
                    strSQL2 = strSQL2 & ",A421 =  " & wA421
                    strSQL2 = strSQL2 & ",A422 =  " & wA422
                    strSQL2 = strSQL2 & ",A423 =  " & wA423
                    strSQL2 = strSQL2 & ",A034 =  " & wA034
                    strSQL2 = strSQL2 & ",A035 =  " & wA035
                    strSQL2 = strSQL2 & ",A036 =  " & wA036
                    strSQL2 = strSQL2 & ",A044 =  " & wA044
                    strSQL2 = strSQL2 & ",A045 =  " & wA045
                    strSQL2 = strSQL2 & ",A046 =  " & wA046
                    strSQL2 = strSQL2 & ",A184 =  " & wA184
                    strSQL2 = strSQL2 & ",A185 =  " & wA185
                    strSQL2 = strSQL2 & ",A186 =  " & wA186
                    strSQL2 = strSQL2 & ",A194 =  " & wA194
                    strSQL2 = strSQL2 & ",A195 =  " & wA195
                    strSQL2 = strSQL2 & ",A196 =  " & wA196
                    ' The combined 様式21 figures are written here, although no amount depends on
                    ' them.
                    strSQL2 = strSQL2 & ",A431 =  " & wA431
                    strSQL2 = strSQL2 & ",A432 =  " & wA432
                    strSQL2 = strSQL2 & ",A433 =  " & wA433
                    ' A054 and A056 end the 様式21 part of the statement. The terms for the other
                    ' three blocks follow the same pattern.
                    strSQL2 = strSQL2 & ",A054 =  " & wA054
                    strSQL2 = strSQL2 & ",A056 =  " & wA056
                    ' From A441 on, the 様式22 block is written, in the order its columns take in
                    ' the select list.
                    strSQL2 = strSQL2 & ",A441 =  " & wA441
                    strSQL2 = strSQL2 & ",A442 =  " & wA442
                    strSQL2 = strSQL2 & ",A443 =  " & wA443
                    strSQL2 = strSQL2 & ",A114 =  " & wA114
                    strSQL2 = strSQL2 & ",A115 =  " & wA115
                    strSQL2 = strSQL2 & ",A116 =  " & wA116
                    strSQL2 = strSQL2 & ",A124 =  " & wA124
                    strSQL2 = strSQL2 & ",A125 =  " & wA125
                    strSQL2 = strSQL2 & ",A126 =  " & wA126
                    strSQL2 = strSQL2 & ",A304 =  " & wA304
                    strSQL2 = strSQL2 & ",A305 =  " & wA305
                    strSQL2 = strSQL2 & ",A306 =  " & wA306
                    strSQL2 = strSQL2 & ",A204 =  " & wA204
                    strSQL2 = strSQL2 & ",A205 =  " & wA205
                    strSQL2 = strSQL2 & ",A206 =  " & wA206
                    strSQL2 = strSQL2 & ",A214 =  " & wA214
                    strSQL2 = strSQL2 & ",A215 =  " & wA215
                    strSQL2 = strSQL2 & ",A216 =  " & wA216
                    strSQL2 = strSQL2 & ",A314 =  " & wA314
                    strSQL2 = strSQL2 & ",A315 =  " & wA315
                    strSQL2 = strSQL2 & ",A316 =  " & wA316
                    strSQL2 = strSQL2 & ",A451 =  " & wA451
                    strSQL2 = strSQL2 & ",A452 =  " & wA452
                    strSQL2 = strSQL2 & ",A453 =  " & wA453
                    strSQL2 = strSQL2 & ",A134 =  " & wA134
                    strSQL2 = strSQL2 & ",A135 =  " & wA135
                    strSQL2 = strSQL2 & ",A136 =  " & wA136
                    strSQL2 = strSQL2 & ",A144 =  " & wA144
                    strSQL2 = strSQL2 & ",A145 =  " & wA145
                    strSQL2 = strSQL2 & ",A146 =  " & wA146
                    strSQL2 = strSQL2 & ",A224 =  " & wA224
                    strSQL2 = strSQL2 & ",A225 =  " & wA225
                    strSQL2 = strSQL2 & ",A226 =  " & wA226
                    strSQL2 = strSQL2 & ",A234 =  " & wA234
                    strSQL2 = strSQL2 & ",A235 =  " & wA235
                    strSQL2 = strSQL2 & ",A236 =  " & wA236
                    strSQL2 = strSQL2 & ",A461 =  " & wA461
                    strSQL2 = strSQL2 & ",A462 =  " & wA462
                    strSQL2 = strSQL2 & ",A463 =  " & wA463
                    strSQL2 = strSQL2 & ",A154 =  " & wA154
                    strSQL2 = strSQL2 & ",A156 =  " & wA156
                    ' From A471 on, the 様式23 block is written.
                    strSQL2 = strSQL2 & ",A471 =  " & wA471
                    strSQL2 = strSQL2 & ",A472 =  " & wA472
                    strSQL2 = strSQL2 & ",A473 =  " & wA473
                    strSQL2 = strSQL2 & ",A064 =  " & wA064
                    strSQL2 = strSQL2 & ",A065 =  " & wA065
                    strSQL2 = strSQL2 & ",A066 =  " & wA066
                    strSQL2 = strSQL2 & ",A074 =  " & wA074
                    strSQL2 = strSQL2 & ",A075 =  " & wA075
                    strSQL2 = strSQL2 & ",A076 =  " & wA076
                    strSQL2 = strSQL2 & ",A324 =  " & wA324
                    strSQL2 = strSQL2 & ",A325 =  " & wA325
                    strSQL2 = strSQL2 & ",A326 =  " & wA326
                    strSQL2 = strSQL2 & ",A244 =  " & wA244
                    strSQL2 = strSQL2 & ",A245 =  " & wA245
                    strSQL2 = strSQL2 & ",A246 =  " & wA246
                    strSQL2 = strSQL2 & ",A254 =  " & wA254
                    strSQL2 = strSQL2 & ",A255 =  " & wA255
                    strSQL2 = strSQL2 & ",A256 =  " & wA256
                    strSQL2 = strSQL2 & ",A334 =  " & wA334
                    strSQL2 = strSQL2 & ",A335 =  " & wA335
                    strSQL2 = strSQL2 & ",A336 =  " & wA336
                    strSQL2 = strSQL2 & ",A481 =  " & wA481
                    strSQL2 = strSQL2 & ",A482 =  " & wA482
                    strSQL2 = strSQL2 & ",A483 =  " & wA483
                    strSQL2 = strSQL2 & ",A084 =  " & wA084
                    strSQL2 = strSQL2 & ",A085 =  " & wA085
                    strSQL2 = strSQL2 & ",A086 =  " & wA086
                    strSQL2 = strSQL2 & ",A094 =  " & wA094
                    strSQL2 = strSQL2 & ",A095 =  " & wA095
                    strSQL2 = strSQL2 & ",A096 =  " & wA096
                    strSQL2 = strSQL2 & ",A264 =  " & wA264
                    strSQL2 = strSQL2 & ",A265 =  " & wA265
                    strSQL2 = strSQL2 & ",A266 =  " & wA266
                    strSQL2 = strSQL2 & ",A274 =  " & wA274
                    strSQL2 = strSQL2 & ",A275 =  " & wA275
                    strSQL2 = strSQL2 & ",A276 =  " & wA276
                    strSQL2 = strSQL2 & ",A491 =  " & wA491
                    strSQL2 = strSQL2 & ",A492 =  " & wA492
                    strSQL2 = strSQL2 & ",A493 =  " & wA493
                    strSQL2 = strSQL2 & ",A104 =  " & wA104
                    strSQL2 = strSQL2 & ",A106 =  " & wA106
                    ' From A501 on, the 様式24 block is written. The A404 to A436 terms further down
                    ' belong to this block, not to 様式21.
                    strSQL2 = strSQL2 & ",A501 =  " & wA501
                    strSQL2 = strSQL2 & ",A502 =  " & wA502
                    strSQL2 = strSQL2 & ",A503 =  " & wA503
                    strSQL2 = strSQL2 & ",A344 =  " & wA344
                    strSQL2 = strSQL2 & ",A345 =  " & wA345
                    strSQL2 = strSQL2 & ",A346 =  " & wA346
                    strSQL2 = strSQL2 & ",A354 =  " & wA354
                    strSQL2 = strSQL2 & ",A355 =  " & wA355
                    strSQL2 = strSQL2 & ",A356 =  " & wA356
                    strSQL2 = strSQL2 & ",A364 =  " & wA364
                    strSQL2 = strSQL2 & ",A365 =  " & wA365
                    strSQL2 = strSQL2 & ",A366 =  " & wA366
                    strSQL2 = strSQL2 & ",A374 =  " & wA374
                    strSQL2 = strSQL2 & ",A375 =  " & wA375
                    strSQL2 = strSQL2 & ",A376 =  " & wA376
                    strSQL2 = strSQL2 & ",A384 =  " & wA384
                    strSQL2 = strSQL2 & ",A385 =  " & wA385
                    strSQL2 = strSQL2 & ",A386 =  " & wA386
                    strSQL2 = strSQL2 & ",A394 =  " & wA394
                    strSQL2 = strSQL2 & ",A395 =  " & wA395
                    strSQL2 = strSQL2 & ",A396 =  " & wA396
                    strSQL2 = strSQL2 & ",A511 =  " & wA511
                    strSQL2 = strSQL2 & ",A512 =  " & wA512
                    strSQL2 = strSQL2 & ",A513 =  " & wA513
                    strSQL2 = strSQL2 & ",A404 =  " & wA404
                    strSQL2 = strSQL2 & ",A405 =  " & wA405
                    strSQL2 = strSQL2 & ",A406 =  " & wA406
                    strSQL2 = strSQL2 & ",A414 =  " & wA414
                    strSQL2 = strSQL2 & ",A415 =  " & wA415
                    strSQL2 = strSQL2 & ",A416 =  " & wA416
                    strSQL2 = strSQL2 & ",A424 =  " & wA424
                    strSQL2 = strSQL2 & ",A425 =  " & wA425
                    strSQL2 = strSQL2 & ",A426 =  " & wA426
                    strSQL2 = strSQL2 & ",A434 =  " & wA434
                    strSQL2 = strSQL2 & ",A435 =  " & wA435
                    strSQL2 = strSQL2 & ",A436 =  " & wA436
                    ' The 様式24 combined figures come just before the block totals, as they do in
                    ' the other three blocks.
                    strSQL2 = strSQL2 & ",A521 =  " & wA521
                    strSQL2 = strSQL2 & ",A522 =  " & wA522
                    strSQL2 = strSQL2 & ",A523 =  " & wA523
                    strSQL2 = strSQL2 & ",A444 =  " & wA444
                    ' A446 is the last numeric term. Across the four blocks the statement sets 164
                    ' numeric columns, 41 per block. 省令8条 and the where clause are appended after
                    ' it.
                    strSQL2 = strSQL2 & ",A446 =  " & wA446
                    ' 省令8条 is looked up in 算定省令 using that table's own key columns NENDO, TCD and
                    ' HCD, with the same year and numbers as the other lookups. It is wrapped in
                    ' quotes, so it is stored as text whatever type Refer returns.
                    strSQL2 = strSQL2 & ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & wkﾈﾝﾄﾞ & "' And TCD = " & wkﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = " & wkﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "") & "'"

                    ' PKSEQ is taken from the current reader row, so each UPDATE targets the row
                    ' that was just computed.
                    strSQL2 += " where PKSEQ = " & drSELECT("tb1_PKSEQ") & ";"
                    ' Each row is written as soon as it is computed. Nothing in this method groups
                    ' these statements, so if a later row throws, the rows already written keep
                    ' their new values and the remaining rows keep their old ones.
                    db.ExecuteSql(strSQL2)

                End While

            End If

            基025F2更 = True
        Catch ex As Exception
            ' The message is prefixed with the method name, and the first exception is kept as
            ' InnerException. Every failure leaves through here, so a normal return always carries
            ' True.
            Throw New Exception("基025F2更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on every path, including when an exception is thrown partway
            ' through the loop.
            If drSELECT IsNot Nothing Then drSELECT.Dispose()
        End Try

    End Function

End Class
