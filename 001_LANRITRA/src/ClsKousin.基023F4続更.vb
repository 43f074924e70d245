' Recomputes the derived figures held in two paired tables, 様式23HF04N and 様式23HF042N, for a chosen
' year and prefecture, one row pair per insurer. A join selects the pairs. For each pair, the code
' multiplies columns of 様式23HF03N by columns of 様式23HF01N (for the first table) or 様式23HF012N (for
' the second), then adds the products into subtotals, grand totals and row totals. It writes
' everything back with one UPDATE per table, keyed by PKSEQ. The first table also receives four
' text columns copied from 様式23HF02N and a 省令8条 value taken from 算定省令. The global year, prefecture
' and insurer values must be set before the call, and the source tables should already hold their
' figures, because this code only reads them.
Option Explicit On

Imports CHKIB.Libraries
Imports CHKIB.ModData
Imports CHKIB.ModConst
Imports CHKIB.ModTokuCom
Imports CHKIB.ModKouseiCom
Imports CHKIB.ModHoken
Imports CHKIB.ModKokuho

Partial Public Class ClsKousin

    ''' <summary>
    ''' gikbn1 sets the scope. With 0, only the insurer held in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is updated. With 1,
    ''' every insurer of the prefecture whose 保険者マスタ row has SEL = 1 is updated. Any other value
    ''' makes both branches of the filter false, so no row is selected and nothing is written. The
    ''' function returns True whenever it returns normally, and errors reach the caller as
    ''' exceptions rather than as False.
    ''' </summary>
    Function 基023F4続更(ByVal gikbn1 As Integer) As Boolean
        ' Declared outside the Try so that the Finally block can still see it, including when the
        ' query itself throws and it is still Nothing.
        Dim dr As Odbc.OdbcDataReader = Nothing
        ' Becomes True only after every selected pair has been updated; because the Catch
        ' rethrows, the initial False is never actually returned.
        Dim flgSeigyo As Boolean = False

        ' Each column is aliased with a tb1_ or tb2_ prefix so the reader can tell apart fields of
        ' the same name in the two tables, such as PKSEQ.
        Dim SQL As String = "select "
        SQL &= " tb1.PKSEQ as tb1_PKSEQ"
        SQL &= ",tb2.PKSEQ as tb2_PKSEQ"
        SQL &= ",tb1.年度 as tb1_年度"
        SQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 as tb1_保険者番号"
        SQL &= ",tb1.H01001 as tb1_H01001"
        SQL &= ",tb1.H01002 as tb1_H01002"
        SQL &= ",tb1.H01003 as tb1_H01003"
        SQL &= ",tb1.H01004 as tb1_H01004"
        SQL &= ",tb1.H09101 as tb1_H09101"
        SQL &= ",tb1.H09102 as tb1_H09102"
        SQL &= ",tb1.H09103 as tb1_H09103"
        SQL &= ",tb1.H09104 as tb1_H09104"
        SQL &= ",tb1.H09201 as tb1_H09201"
        SQL &= ",tb1.H09202 as tb1_H09202"
        SQL &= ",tb1.H09203 as tb1_H09203"
        SQL &= ",tb1.H09204 as tb1_H09204"
        SQL &= ",tb1.H09301 as tb1_H09301"
        SQL &= ",tb1.H09302 as tb1_H09302"
        SQL &= ",tb1.H09303 as tb1_H09303"
        SQL &= ",tb1.H09304 as tb1_H09304"
        SQL &= ",tb1.H09401 as tb1_H09401"
        SQL &= ",tb1.H09402 as tb1_H09402"
        SQL &= ",tb1.H09403 as tb1_H09403"
        SQL &= ",tb1.H09404 as tb1_H09404"
        SQL &= ",tb1.H09501 as tb1_H09501"
        SQL &= ",tb1.H09502 as tb1_H09502"
        SQL &= ",tb1.H09503 as tb1_H09503"
        SQL &= ",tb1.H09504 as tb1_H09504"
        SQL &= ",tb1.H09601 as tb1_H09601"
        SQL &= ",tb1.H09602 as tb1_H09602"
        SQL &= ",tb1.H09603 as tb1_H09603"
        SQL &= ",tb1.H09604 as tb1_H09604"
        SQL &= ",tb1.H09701 as tb1_H09701"
        SQL &= ",tb1.H09702 as tb1_H09702"
        SQL &= ",tb1.H09703 as tb1_H09703"
        SQL &= ",tb1.H09704 as tb1_H09704"
        SQL &= ",tb1.H09801 as tb1_H09801"
        SQL &= ",tb1.H09802 as tb1_H09802"
        SQL &= ",tb1.H09803 as tb1_H09803"
        SQL &= ",tb1.H09804 as tb1_H09804"
        SQL &= ",tb1.H09901 as tb1_H09901"
        SQL &= ",tb1.H09902 as tb1_H09902"
        SQL &= ",tb1.H09903 as tb1_H09903"
        SQL &= ",tb1.H09904 as tb1_H09904"
        SQL &= ",tb1.H10001 as tb1_H10001"
        SQL &= ",tb1.H10002 as tb1_H10002"
        SQL &= ",tb1.H10003 as tb1_H10003"
        SQL &= ",tb1.H10004 as tb1_H10004"
        SQL &= ",tb1.H091I as tb1_H091I"
        SQL &= ",tb1.H092I as tb1_H092I"
        SQL &= ",tb1.H093I as tb1_H093I"
        SQL &= ",tb1.H094I as tb1_H094I"
        SQL &= ",tb1.H095I as tb1_H095I"
        SQL &= ",tb1.H096I as tb1_H096I"
        SQL &= ",tb1.H097I as tb1_H097I"
        SQL &= ",tb1.H098I as tb1_H098I"
        SQL &= ",tb1.H099I as tb1_H099I"
        SQL &= ",tb1.H100I as tb1_H100I"
        SQL &= ",tb1.省令8条 as tb1_省令8条"

        ' tb2 columns carry the tb2_ prefix for the same reason, keeping them distinct from the
        ' identically numbered layout of tb1.
        SQL &= ",tb2.H13101 as tb2_H13101"
        SQL &= ",tb2.H13102 as tb2_H13102"
        SQL &= ",tb2.H13103 as tb2_H13103"
        SQL &= ",tb2.H13104 as tb2_H13104"
        SQL &= ",tb2.H13201 as tb2_H13201"
        SQL &= ",tb2.H13202 as tb2_H13202"
        SQL &= ",tb2.H13203 as tb2_H13203"
        SQL &= ",tb2.H13204 as tb2_H13204"
        SQL &= ",tb2.H13301 as tb2_H13301"
        SQL &= ",tb2.H13302 as tb2_H13302"
        SQL &= ",tb2.H13303 as tb2_H13303"
        SQL &= ",tb2.H13304 as tb2_H13304"
        SQL &= ",tb2.H13401 as tb2_H13401"
        SQL &= ",tb2.H13402 as tb2_H13402"
        SQL &= ",tb2.H13403 as tb2_H13403"
        SQL &= ",tb2.H13404 as tb2_H13404"
        SQL &= ",tb2.H13501 as tb2_H13501"
        SQL &= ",tb2.H13502 as tb2_H13502"
        SQL &= ",tb2.H13503 as tb2_H13503"
        SQL &= ",tb2.H13504 as tb2_H13504"
        SQL &= ",tb2.H13601 as tb2_H13601"
        SQL &= ",tb2.H13602 as tb2_H13602"
        SQL &= ",tb2.H13603 as tb2_H13603"
        SQL &= ",tb2.H13604 as tb2_H13604"
        SQL &= ",tb2.H13701 as tb2_H13701"
        SQL &= ",tb2.H13702 as tb2_H13702"
        SQL &= ",tb2.H13703 as tb2_H13703"
        SQL &= ",tb2.H13704 as tb2_H13704"
        SQL &= ",tb2.H13801 as tb2_H13801"
        SQL &= ",tb2.H13802 as tb2_H13802"
        SQL &= ",tb2.H13803 as tb2_H13803"
        SQL &= ",tb2.H13804 as tb2_H13804"
        SQL &= ",tb2.H13901 as tb2_H13901"
        SQL &= ",tb2.H13902 as tb2_H13902"
        SQL &= ",tb2.H13903 as tb2_H13903"
        SQL &= ",tb2.H13904 as tb2_H13904"
        SQL &= ",tb2.H14001 as tb2_H14001"
        SQL &= ",tb2.H14002 as tb2_H14002"
        SQL &= ",tb2.H14003 as tb2_H14003"
        SQL &= ",tb2.H14004 as tb2_H14004"
        SQL &= ",tb2.H131I as tb2_H131I"
        SQL &= ",tb2.H132I as tb2_H132I"
        SQL &= ",tb2.H133I as tb2_H133I"
        SQL &= ",tb2.H134I as tb2_H134I"
        SQL &= ",tb2.H135I as tb2_H135I"
        SQL &= ",tb2.H136I as tb2_H136I"
        SQL &= ",tb2.H137I as tb2_H137I"
        SQL &= ",tb2.H138I as tb2_H138I"
        SQL &= ",tb2.H139I as tb2_H139I"
        SQL &= ",tb2.H140I as tb2_H140I"

        ' The inner join on year, prefecture and insurer means an insurer with a row in only one
        ' of the two tables is skipped entirely, so neither of its rows is recalculated.
        SQL &= " from 様式23HF04N as tb1"
        SQL &= " inner join 様式23HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' Filter values are spliced in as text: the year is quoted as a string literal, while the
        ' prefecture number is inserted unquoted as a number.
        SQL &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        SQL &= "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gikbn1 is written into the SQL as a literal, so for gikbn1 = 0 the server evaluates (0 =
        ' 0 and tb1.保険者番号 = n) or (0 = 1 and ...). The first branch alone decides the result then,
        ' and with gikbn1 = 1 only the second branch can be true.
        SQL &= "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' Per-row scalar subquery: the insurer is included only when SEL in 保険者マスタ for the same
        ' prefecture (TCD) and insurer (HCD) equals 1. An insurer with no master row yields NULL,
        ' which never compares equal to 1, so it is left out.
        SQL &= "  or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        ' Everything from the read to the last UPDATE sits in one Try, so any failure is reported
        ' under this function's name.
        Try
            ' ExecuteSql2 is used for the read and returns a data reader; the writes below go
            ' through ExecuteSql instead.
            dr = db.ExecuteSql2(SQL)
            ' With no matching pair the loop is skipped, and the function still returns True
            ' having written nothing.
            If dr.HasRows Then
                ' The two updates for each pair are issued while this reader is still open, one
                ' pair at a time. No transaction is opened here, so pairs processed before an
                ' exception keep whatever db.ExecuteSql has already applied.
                While dr.Read
                    ' The three keys come from tb1; the join makes them equal to tb2's. They are
                    ' reused to build the where clause of every lookup into the source tables. The
                    ' year is held as a Date and turned back into text when concatenated into
                    ' those clauses.
                    Dim w_ﾈﾝﾄﾞ As Date = dr("tb1_年度")
                    Dim w_都道府県番号 As Decimal = dr("tb1_都道府県番号")
                    Dim w_保険者番号 As Decimal = dr("tb1_保険者番号")

                    ' Each figure is the product of two single-value lookups with the same
                    ' year/prefecture/insurer condition: a column of 様式23HF03N times a column of
                    ' 様式23HF01N. The last two digits run 01 to 04 and stay aligned on both sides,
                    ' e.g. H09103 = H07803 × H01703. With H07801 = 3 and H01701 = 1200, H09101 is
                    ' 3600.
                    Dim w_divH09101 As Decimal = Refer2("様式23HF03N", "H07801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01701", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09102 As Decimal = Refer2("様式23HF03N", "H07802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01702", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09103 As Decimal = Refer2("様式23HF03N", "H07803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01703", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09104 As Decimal = Refer2("様式23HF03N", "H07804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01704", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Second block pairs H088xx of 様式23HF03N with H013xx of 様式23HF01N, suffix by
                    ' suffix.
                    Dim w_divH09201 As Decimal = Refer2("様式23HF03N", "H08801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01301", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09202 As Decimal = Refer2("様式23HF03N", "H08802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01302", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09203 As Decimal = Refer2("様式23HF03N", "H08803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01303", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09204 As Decimal = Refer2("様式23HF03N", "H08804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01304", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Subtotals add the two blocks above for the same suffix. Continuing the
                    ' example, if H08801 = 2 and H01301 = 500, then H09201 = 1000 and H09301 =
                    ' 3600 + 1000 = 4600. They use values computed earlier, so they must stay
                    ' after those declarations.
                    Dim w_divH09301 As Decimal = w_divH09101 + w_divH09201
                    Dim w_divH09302 As Decimal = w_divH09102 + w_divH09202
                    Dim w_divH09303 As Decimal = w_divH09103 + w_divH09203
                    Dim w_divH09304 As Decimal = w_divH09104 + w_divH09204

                    ' Next trio uses the same pattern: H079xx × H018xx here, then H089xx × H014xx,
                    ' then their sum in H096xx.
                    Dim w_divH09401 As Decimal = Refer2("様式23HF03N", "H07901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09402 As Decimal = Refer2("様式23HF03N", "H07902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09403 As Decimal = Refer2("様式23HF03N", "H07903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09404 As Decimal = Refer2("様式23HF03N", "H07904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09501 As Decimal = Refer2("様式23HF03N", "H08901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01401", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09502 As Decimal = Refer2("様式23HF03N", "H08902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01402", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09503 As Decimal = Refer2("様式23HF03N", "H08903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01403", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09504 As Decimal = Refer2("様式23HF03N", "H08904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01404", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H096xx = H094xx + H095xx for the same suffix.
                    Dim w_divH09601 As Decimal = w_divH09401 + w_divH09501
                    Dim w_divH09602 As Decimal = w_divH09402 + w_divH09502
                    Dim w_divH09603 As Decimal = w_divH09403 + w_divH09503
                    Dim w_divH09604 As Decimal = w_divH09404 + w_divH09504

                    ' Third trio: H080xx × H019xx here, then H090xx × H015xx, summed into H099xx.
                    Dim w_divH09701 As Decimal = Refer2("様式23HF03N", "H08001", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09702 As Decimal = Refer2("様式23HF03N", "H08002", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09703 As Decimal = Refer2("様式23HF03N", "H08003", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09704 As Decimal = Refer2("様式23HF03N", "H08004", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09801 As Decimal = Refer2("様式23HF03N", "H09001", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01501", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09802 As Decimal = Refer2("様式23HF03N", "H09002", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01502", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09803 As Decimal = Refer2("様式23HF03N", "H09003", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01503", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09804 As Decimal = Refer2("様式23HF03N", "H09004", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF01N", "H01504", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH09901 As Decimal = w_divH09701 + w_divH09801
                    Dim w_divH09902 As Decimal = w_divH09702 + w_divH09802
                    Dim w_divH09903 As Decimal = w_divH09703 + w_divH09803
                    Dim w_divH09904 As Decimal = w_divH09704 + w_divH09804

                    ' Grand total per suffix adds the three subtotals, so H10001 = H09301 + H09601
                    ' + H09901; e.g. 4600 + 800 + 100 = 5500.
                    Dim w_divH10001 As Decimal = w_divH09301 + w_divH09601 + w_divH09901
                    Dim w_divH10002 As Decimal = w_divH09302 + w_divH09602 + w_divH09902
                    Dim w_divH10003 As Decimal = w_divH09303 + w_divH09603 + w_divH09903
                    Dim w_divH10004 As Decimal = w_divH09304 + w_divH09604 + w_divH09904

                    ' The 様式23HF042N figures reuse exactly the same 様式23HF03N columns as the
                    ' blocks above, fetching them again, but multiply them by columns of
                    ' 様式23HF012N. H131xx uses H057xx, H132xx uses H053xx, H134xx uses H058xx,
                    ' H135xx uses H054xx, H137xx uses H059xx and H138xx uses H055xx. Across both
                    ' tables, each pair costs 96 Refer2 lookups.
                    Dim w_divH13101 As Decimal = Refer2("様式23HF03N", "H07801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05701", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13102 As Decimal = Refer2("様式23HF03N", "H07802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05702", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13103 As Decimal = Refer2("様式23HF03N", "H07803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05703", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13104 As Decimal = Refer2("様式23HF03N", "H07804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05704", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13201 As Decimal = Refer2("様式23HF03N", "H08801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05301", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13202 As Decimal = Refer2("様式23HF03N", "H08802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05302", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13203 As Decimal = Refer2("様式23HF03N", "H08803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05303", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13204 As Decimal = Refer2("様式23HF03N", "H08804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05304", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Subtotals follow the same rule as in the first table: H133 = H131 + H132 for
                    ' each suffix.
                    Dim w_divH13301 As Decimal = w_divH13101 + w_divH13201
                    Dim w_divH13302 As Decimal = w_divH13102 + w_divH13202
                    Dim w_divH13303 As Decimal = w_divH13103 + w_divH13203
                    Dim w_divH13304 As Decimal = w_divH13104 + w_divH13204

                    ' Middle trio of the second table: H079xx × H058xx here, then H089xx × H054xx,
                    ' summed in H136xx.
                    Dim w_divH13401 As Decimal = Refer2("様式23HF03N", "H07901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05801", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13402 As Decimal = Refer2("様式23HF03N", "H07902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05802", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13403 As Decimal = Refer2("様式23HF03N", "H07903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05803", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13404 As Decimal = Refer2("様式23HF03N", "H07904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05804", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13501 As Decimal = Refer2("様式23HF03N", "H08901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05401", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13502 As Decimal = Refer2("様式23HF03N", "H08902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05402", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13503 As Decimal = Refer2("様式23HF03N", "H08903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05403", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13504 As Decimal = Refer2("様式23HF03N", "H08904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05404", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13601 As Decimal = w_divH13401 + w_divH13501
                    Dim w_divH13602 As Decimal = w_divH13402 + w_divH13502
                    Dim w_divH13603 As Decimal = w_divH13403 + w_divH13503
                    Dim w_divH13604 As Decimal = w_divH13404 + w_divH13504

                    ' Last trio of the second table: H080xx × H059xx here, then H090xx × H055xx,
                    ' summed in H139xx.
                    Dim w_divH13701 As Decimal = Refer2("様式23HF03N", "H08001", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05901", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13702 As Decimal = Refer2("様式23HF03N", "H08002", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05902", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13703 As Decimal = Refer2("様式23HF03N", "H08003", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05903", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13704 As Decimal = Refer2("様式23HF03N", "H08004", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05904", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13801 As Decimal = Refer2("様式23HF03N", "H09001", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05501", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13802 As Decimal = Refer2("様式23HF03N", "H09002", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05502", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13803 As Decimal = Refer2("様式23HF03N", "H09003", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05503", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13804 As Decimal = Refer2("様式23HF03N", "H09004", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式23HF012N", "H05504", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_divH13901 As Decimal = w_divH13701 + w_divH13801
                    Dim w_divH13902 As Decimal = w_divH13702 + w_divH13802
                    Dim w_divH13903 As Decimal = w_divH13703 + w_divH13803
                    Dim w_divH13904 As Decimal = w_divH13704 + w_divH13804

                    ' H14001 = H13301 + H13601 + H13901, and likewise for suffixes 02 to 04.
                    Dim w_divH14001 As Decimal = w_divH13301 + w_divH13601 + w_divH13901
                    Dim w_divH14002 As Decimal = w_divH13302 + w_divH13602 + w_divH13902
                    Dim w_divH14003 As Decimal = w_divH13303 + w_divH13603 + w_divH13903
                    Dim w_divH14004 As Decimal = w_divH13304 + w_divH13604 + w_divH13904

                    ' The UPDATE is built as literal SQL text, with numbers appended through VB's
                    ' default Decimal-to-string conversion.
                    SQL = "UPDATE 様式23HF04N SET "
                    ' Text columns H01001 to H01004 are copied as they stand from 様式23HF02N
                    ' through Refer. Every single quote is doubled, so a value containing it's is
                    ' written as it''s and stays inside its quoted literal.
                    SQL &= " H01001 =  '" & Replace(Refer("様式23HF02N", "H01001", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    SQL &= ",H01002 =  '" & Replace(Refer("様式23HF02N", "H01002", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    SQL &= ",H01003 =  '" & Replace(Refer("様式23HF02N", "H01003", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"
                    SQL &= ",H01004 =  '" & Replace(Refer("様式23HF02N", "H01004", "年度 = '" & w_ﾈﾝﾄﾞ & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, ""), "'", "''") & "'"

                    ' Each assignment names its own column, so the order of the SET list does not
                    ' affect what is stored; it simply mirrors the order of computation.
                    SQL &= ",H09101 =  " & w_divH09101
                    SQL &= ",H09102 =  " & w_divH09102
                    SQL &= ",H09103 =  " & w_divH09103
                    SQL &= ",H09104 =  " & w_divH09104
                    SQL &= ",H09201 =  " & w_divH09201
                    SQL &= ",H09202 =  " & w_divH09202
                    SQL &= ",H09203 =  " & w_divH09203
                    SQL &= ",H09204 =  " & w_divH09204
                    SQL &= ",H09301 =  " & w_divH09301
                    SQL &= ",H09302 =  " & w_divH09302
                    SQL &= ",H09303 =  " & w_divH09303
                    SQL &= ",H09304 =  " & w_divH09304
                    SQL &= ",H09401 =  " & w_divH09401
                    SQL &= ",H09402 =  " & w_divH09402
                    SQL &= ",H09403 =  " & w_divH09403
                    SQL &= ",H09404 =  " & w_divH09404
                    SQL &= ",H09501 =  " & w_divH09501
                    SQL &= ",H09502 =  " & w_divH09502
                    SQL &= ",H09503 =  " & w_divH09503
                    SQL &= ",H09504 =  " & w_divH09504
                    SQL &= ",H09601 =  " & w_divH09601
                    SQL &= ",H09602 =  " & w_divH09602
                    SQL &= ",H09603 =  " & w_divH09603
                    SQL &= ",H09604 =  " & w_divH09604
                    SQL &= ",H09701 =  " & w_divH09701
                    SQL &= ",H09702 =  " & w_divH09702
                    SQL &= ",H09703 =  " & w_divH09703
                    SQL &= ",H09704 =  " & w_divH09704
                    SQL &= ",H09801 =  " & w_divH09801
                    SQL &= ",H09802 =  " & w_divH09802
                    SQL &= ",H09803 =  " & w_divH09803
                    SQL &= ",H09804 =  " & w_divH09804
                    SQL &= ",H09901 =  " & w_divH09901
                    SQL &= ",H09902 =  " & w_divH09902
                    SQL &= ",H09903 =  " & w_divH09903
                    SQL &= ",H09904 =  " & w_divH09904
                    SQL &= ",H10001 =  " & w_divH10001
                    SQL &= ",H10002 =  " & w_divH10002
                    SQL &= ",H10003 =  " & w_divH10003
                    SQL &= ",H10004 =  " & w_divH10004

                    SQL &= ",H091I =  " & (w_divH09101 + w_divH09102 + w_divH09103 + w_divH09104)
                    SQL &= ",H092I =  " & (w_divH09201 + w_divH09202 + w_divH09203 + w_divH09204)
                    SQL &= ",H093I =  " & (w_divH09301 + w_divH09302 + w_divH09303 + w_divH09304)
                    SQL &= ",H094I =  " & (w_divH09401 + w_divH09402 + w_divH09403 + w_divH09404)
                    SQL &= ",H095I =  " & (w_divH09501 + w_divH09502 + w_divH09503 + w_divH09504)
                    SQL &= ",H096I =  " & (w_divH09601 + w_divH09602 + w_divH09603 + w_divH09604)
                    SQL &= ",H097I =  " & (w_divH09701 + w_divH09702 + w_divH09703 + w_divH09704)
                    SQL &= ",H098I =  " & (w_divH09801 + w_divH09802 + w_divH09803 + w_divH09804)
                    SQL &= ",H099I =  " & (w_divH09901 + w_divH09902 + w_divH09903 + w_divH09904)
                    SQL &= ",H100I =  " & (w_divH10001 + w_divH10002 + w_divH10003 + w_divH10004)

                    ' 省令8条 is taken from column 基盤 of 算定省令. That table's key columns are named
                    ' NENDO, TCD and HCD rather than 年度, 都道府県番号 and 保険者番号. The value is stored as
                    ' quoted text with its quotes doubled.
                    SQL &= ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & w_ﾈﾝﾄﾞ & "' And TCD = " & w_都道府県番号 & " And HCD = " & w_保険者番号, ""), "'", "''") & "'"
                    ' Targets the single tb1 row by its PKSEQ, so the year/prefecture/insurer key
                    ' is not repeated in this where clause.
                    SQL += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                    '----------------------------------------
                    db.ExecuteSql(SQL)
                    '----------------------------------------

                    SQL = "UPDATE 様式23HF042N SET "

                    ' The second UPDATE writes only numeric figures; this table's SET list has no
                    ' text columns and no 省令8条.
                    SQL &= " H13101 =  " & w_divH13101
                    SQL &= ",H13102 =  " & w_divH13102
                    SQL &= ",H13103 =  " & w_divH13103
                    SQL &= ",H13104 =  " & w_divH13104
                    SQL &= ",H13201 =  " & w_divH13201
                    SQL &= ",H13202 =  " & w_divH13202
                    SQL &= ",H13203 =  " & w_divH13203
                    SQL &= ",H13204 =  " & w_divH13204
                    SQL &= ",H13301 =  " & w_divH13301
                    SQL &= ",H13302 =  " & w_divH13302
                    SQL &= ",H13303 =  " & w_divH13303
                    SQL &= ",H13304 =  " & w_divH13304
                    SQL &= ",H13401 =  " & w_divH13401
                    SQL &= ",H13402 =  " & w_divH13402
                    SQL &= ",H13403 =  " & w_divH13403
                    SQL &= ",H13404 =  " & w_divH13404
                    SQL &= ",H13501 =  " & w_divH13501
                    SQL &= ",H13502 =  " & w_divH13502
                    SQL &= ",H13503 =  " & w_divH13503
                    SQL &= ",H13504 =  " & w_divH13504
                    SQL &= ",H13601 =  " & w_divH13601
                    SQL &= ",H13602 =  " & w_divH13602
                    SQL &= ",H13603 =  " & w_divH13603
                    SQL &= ",H13604 =  " & w_divH13604
                    SQL &= ",H13701 =  " & w_divH13701
                    SQL &= ",H13702 =  " & w_divH13702
                    SQL &= ",H13703 =  " & w_divH13703
                    SQL &= ",H13704 =  " & w_divH13704
                    SQL &= ",H13801 =  " & w_divH13801
                    SQL &= ",H13802 =  " & w_divH13802
                    SQL &= ",H13803 =  " & w_divH13803
                    SQL &= ",H13804 =  " & w_divH13804
                    SQL &= ",H13901 =  " & w_divH13901
                    SQL &= ",H13902 =  " & w_divH13902
                    SQL &= ",H13903 =  " & w_divH13903
                    SQL &= ",H13904 =  " & w_divH13904
                    SQL &= ",H14001 =  " & w_divH14001
                    SQL &= ",H14002 =  " & w_divH14002
                    SQL &= ",H14003 =  " & w_divH14003
                    SQL &= ",H14004 =  " & w_divH14004

                    ' Row totals for the second table follow the same rule as H091I to H100I, e.g.
                    ' H131I = H13101 + H13102 + H13103 + H13104.
                    SQL &= ",H131I =  " & (w_divH13101 + w_divH13102 + w_divH13103 + w_divH13104)
                    SQL &= ",H132I =  " & (w_divH13201 + w_divH13202 + w_divH13203 + w_divH13204)
                    SQL &= ",H133I =  " & (w_divH13301 + w_divH13302 + w_divH13303 + w_divH13304)
                    SQL &= ",H134I =  " & (w_divH13401 + w_divH13402 + w_divH13403 + w_divH13404)
                    SQL &= ",H135I =  " & (w_divH13501 + w_divH13502 + w_divH13503 + w_divH13504)
                    SQL &= ",H136I =  " & (w_divH13601 + w_divH13602 + w_divH13603 + w_divH13604)
                    SQL &= ",H137I =  " & (w_divH13701 + w_divH13702 + w_divH13703 + w_divH13704)
                    SQL &= ",H138I =  " & (w_divH13801 + w_divH13802 + w_divH13803 + w_divH13804)
                    SQL &= ",H139I =  " & (w_divH13901 + w_divH13902 + w_divH13903 + w_divH13904)
                    SQL &= ",H140I =  " & (w_divH14001 + w_divH14002 + w_divH14003 + w_divH14004)


                    ' Uses tb2's PKSEQ, which is why the select aliases the two PKSEQ columns
                    ' separately.
                    SQL += " where PKSEQ = " & dr("tb2_PKSEQ") & ";"
                    '----------------------------------------
                    db.ExecuteSql(SQL)
                    '----------------------------------------
                End While
            End If

            ' Reached only after the reader is exhausted and every UPDATE has returned without
            ' throwing.
            flgSeigyo = True

        Catch ex As Exception
            ' Rethrows with the function name prefixed to the message and the original exception
            ' kept as InnerException, so callers can see which step failed; no partial result is
            ' returned.
            Throw New Exception("基023F4続更 " & ex.Message, ex)
        Finally
            ' Runs on success and on failure alike; dr is still Nothing if ExecuteSql2 threw,
            ' hence the check.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        ' Always True at this point, since any failure has already left the function through the
        ' Catch.
        Return flgSeigyo
    End Function
End Class
