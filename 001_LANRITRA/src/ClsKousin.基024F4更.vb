Imports System.Data.SqlClient
Partial Public Class ClsKousin

    '''--------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 様式24HF04抽出キーの更新
    ''' </summary>
    ''' <param name="gikbn1">権限区分（0 または 1）</param>
    ''' <returns>正常終了時 True</returns>
    ''' <remarks>
    ''' 履歴No TIT-1247-2 基盤課題No.102 2019/2/18
    ''' 管理者と一般の権限を分離 2020/02/06
    ''' </remarks>
    Public Function 基024F4更(ByVal gikbn1 As Integer) As Boolean
        ' For each insurer row selected below, this recalculates the products, subtotals, totals
        ' and ...I sums of 様式24HF04, 様式24HF042 and 様式24HF043 and writes them back. Every written
        ' value is taken from 様式24HF01, 様式24HF012, 様式24HF013, 様式24HF02, 様式24HF03, 様式24HF032 or
        ' 算定省令, never from the three tables being updated. Running it again over unchanged sources
        ' writes the same values, and the order in which insurers are processed does not affect
        ' any result. A caller gets True when the loop finishes; any failure reaches it as an
        ' exception, not as False.
        Dim DR As Odbc.OdbcDataReader = Nothing

        ' sql holds only the SELECT text and is sent once, before the loop; each UPDATE is built
        ' separately in sql_u. The WHERE part appended further down has to be in place before the
        ' text reaches ExecuteSql2, or every 様式24HF04 row joined to the other two tables would be
        ' selected.
        Dim sql As String

        基024F4更 = False
        ' The SELECT pairs each 様式24HF04 row with its 様式24HF042 and 様式24HF043 rows. The loop reads
        ' the three PKSEQ values and the tb1 key columns from each row. The tb1_, tb2_ and tb3_
        ' prefixes in the aliases keep the same column name from different tables apart.
        sql = "select "
        ' tb1_PKSEQ is read back at the end of each iteration and becomes the WHERE value of the
        ' 様式24HF04 update. The alias here and the name passed to DR there must match exactly. A
        ' mismatch would only surface when the reader is indexed with the wrong name, after all
        ' lookups for the first row have already run.
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        ' tb2_PKSEQ is the WHERE value of the 様式24HF042 update. It is read from the same result
        ' row as tb1_PKSEQ, and that is what ties the two written rows to one insurer.
        sql = sql & ",tb2.PKSEQ as tb2_PKSEQ"
        ' tb3_PKSEQ addresses the 様式24HF043 row in the third update. Both joins compare equal
        ' values on the same three key columns, so the three PKSEQ values of one result row always
        ' share 年度, 都道府県番号 and 保険者番号.
        sql = sql & ",tb3.PKSEQ as tb3_PKSEQ"

        ' tb1_年度 becomes the Date nendo in the loop. It is pasted into every lookup criterion and
        ' into the 算定省令 criterion as NENDO. The WHERE part already fixes it to gﾈﾝﾄﾞ, so within
        ' one run every row carries the same 年度.
        sql = sql & ",tb1.年度 as tb1_年度"
        ' tb1_都道府県番号 is fixed to gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ by the WHERE part, so it is the same on every row.
        ' It is still read per row and used both as the 都道府県番号 criterion and as TCD for 算定省令.
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        ' tb1_保険者番号 is the only key that can differ from row to row, and only when gikbn1 is 1.
        ' With gikbn1 = 0 the WHERE part pins it to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so the loop deals with that one
        ' insurer.
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.H09101 as tb1_H09101"
        sql = sql & ",tb1.H09102 as tb1_H09102"
        sql = sql & ",tb1.H09103 as tb1_H09103"
        sql = sql & ",tb1.H09104 as tb1_H09104"
        sql = sql & ",tb1.H09201 as tb1_H09201"
        sql = sql & ",tb1.H09202 as tb1_H09202"
        sql = sql & ",tb1.H09203 as tb1_H09203"
        sql = sql & ",tb1.H09204 as tb1_H09204"
        sql = sql & ",tb1.H09301 as tb1_H09301"
        sql = sql & ",tb1.H09302 as tb1_H09302"
        sql = sql & ",tb1.H09303 as tb1_H09303"
        sql = sql & ",tb1.H09304 as tb1_H09304"
        sql = sql & ",tb1.H09401 as tb1_H09401"
        sql = sql & ",tb1.H09402 as tb1_H09402"
        sql = sql & ",tb1.H09403 as tb1_H09403"
        sql = sql & ",tb1.H09404 as tb1_H09404"
        sql = sql & ",tb1.H09501 as tb1_H09501"
        sql = sql & ",tb1.H09502 as tb1_H09502"
        sql = sql & ",tb1.H09503 as tb1_H09503"
        sql = sql & ",tb1.H09504 as tb1_H09504"
        sql = sql & ",tb1.H09601 as tb1_H09601"
        sql = sql & ",tb1.H09602 as tb1_H09602"
        sql = sql & ",tb1.H09603 as tb1_H09603"
        sql = sql & ",tb1.H09604 as tb1_H09604"
        sql = sql & ",tb1.H09701 as tb1_H09701"
        sql = sql & ",tb1.H09702 as tb1_H09702"
        sql = sql & ",tb1.H09703 as tb1_H09703"
        sql = sql & ",tb1.H09704 as tb1_H09704"
        sql = sql & ",tb1.H09801 as tb1_H09801"
        sql = sql & ",tb1.H09802 as tb1_H09802"
        sql = sql & ",tb1.H09803 as tb1_H09803"
        sql = sql & ",tb1.H09804 as tb1_H09804"
        sql = sql & ",tb1.H09901 as tb1_H09901"
        sql = sql & ",tb1.H09902 as tb1_H09902"
        sql = sql & ",tb1.H09903 as tb1_H09903"
        sql = sql & ",tb1.H09904 as tb1_H09904"
        sql = sql & ",tb1.H10001 as tb1_H10001"
        sql = sql & ",tb1.H10002 as tb1_H10002"
        sql = sql & ",tb1.H10003 as tb1_H10003"
        sql = sql & ",tb1.H10004 as tb1_H10004"

        sql = sql & ",tb1.H21101 as tb1_H21101"
        sql = sql & ",tb1.H21102 as tb1_H21102"
        sql = sql & ",tb1.H21103 as tb1_H21103"
        sql = sql & ",tb1.H21104 as tb1_H21104"

        sql = sql & ",tb1.H21201 as tb1_H21201"
        sql = sql & ",tb1.H21202 as tb1_H21202"
        sql = sql & ",tb1.H21203 as tb1_H21203"
        sql = sql & ",tb1.H21204 as tb1_H21204"

        sql = sql & ",tb1.H21301 as tb1_H21301"
        sql = sql & ",tb1.H21302 as tb1_H21302"
        sql = sql & ",tb1.H21303 as tb1_H21303"
        sql = sql & ",tb1.H21304 as tb1_H21304"

        sql = sql & ",tb1.H091I as tb1_H091I"
        sql = sql & ",tb1.H092I as tb1_H092I"
        sql = sql & ",tb1.H093I as tb1_H093I"
        sql = sql & ",tb1.H094I as tb1_H094I"
        sql = sql & ",tb1.H095I as tb1_H095I"
        sql = sql & ",tb1.H096I as tb1_H096I"
        sql = sql & ",tb1.H097I as tb1_H097I"
        sql = sql & ",tb1.H098I as tb1_H098I"
        sql = sql & ",tb1.H099I as tb1_H099I"
        sql = sql & ",tb1.H100I as tb1_H100I"
        sql = sql & ",tb1.H211I as tb1_H211I"
        sql = sql & ",tb1.H212I as tb1_H212I"
        sql = sql & ",tb1.H213I as tb1_H213I"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"

        sql = sql & ",tb2.H11201 as tb2_H11201"
        sql = sql & ",tb2.H11202 as tb2_H11202"
        sql = sql & ",tb2.H11203 as tb2_H11203"
        sql = sql & ",tb2.H11204 as tb2_H11204"
        sql = sql & ",tb2.H11501 as tb2_H11501"
        sql = sql & ",tb2.H11502 as tb2_H11502"
        sql = sql & ",tb2.H11503 as tb2_H11503"
        sql = sql & ",tb2.H11504 as tb2_H11504"
        sql = sql & ",tb2.H11801 as tb2_H11801"
        sql = sql & ",tb2.H11802 as tb2_H11802"
        sql = sql & ",tb2.H11803 as tb2_H11803"
        sql = sql & ",tb2.H11804 as tb2_H11804"

        sql = sql & ",tb2.H13101 as tb2_H13101"
        sql = sql & ",tb2.H13102 as tb2_H13102"
        sql = sql & ",tb2.H13103 as tb2_H13103"
        sql = sql & ",tb2.H13104 as tb2_H13104"
        sql = sql & ",tb2.H13201 as tb2_H13201"
        sql = sql & ",tb2.H13202 as tb2_H13202"
        sql = sql & ",tb2.H13203 as tb2_H13203"
        sql = sql & ",tb2.H13204 as tb2_H13204"
        sql = sql & ",tb2.H15201 as tb2_H15201"
        sql = sql & ",tb2.H15202 as tb2_H15202"
        sql = sql & ",tb2.H15203 as tb2_H15203"
        sql = sql & ",tb2.H15204 as tb2_H15204"

        sql = sql & ",tb2.H13301 as tb2_H13301"
        sql = sql & ",tb2.H13302 as tb2_H13302"
        sql = sql & ",tb2.H13303 as tb2_H13303"
        sql = sql & ",tb2.H13304 as tb2_H13304"
        sql = sql & ",tb2.H13401 as tb2_H13401"
        sql = sql & ",tb2.H13402 as tb2_H13402"
        sql = sql & ",tb2.H13403 as tb2_H13403"
        sql = sql & ",tb2.H13404 as tb2_H13404"
        sql = sql & ",tb2.H13501 as tb2_H13501"
        sql = sql & ",tb2.H13502 as tb2_H13502"
        sql = sql & ",tb2.H13503 as tb2_H13503"
        sql = sql & ",tb2.H13504 as tb2_H13504"
        sql = sql & ",tb2.H15501 as tb2_H15501"
        sql = sql & ",tb2.H15502 as tb2_H15502"
        sql = sql & ",tb2.H15503 as tb2_H15503"
        sql = sql & ",tb2.H15504 as tb2_H15504"
        sql = sql & ",tb2.H13601 as tb2_H13601"
        sql = sql & ",tb2.H13602 as tb2_H13602"
        sql = sql & ",tb2.H13603 as tb2_H13603"
        sql = sql & ",tb2.H13604 as tb2_H13604"
        sql = sql & ",tb2.H13701 as tb2_H13701"
        sql = sql & ",tb2.H13702 as tb2_H13702"
        sql = sql & ",tb2.H13703 as tb2_H13703"
        sql = sql & ",tb2.H13704 as tb2_H13704"
        sql = sql & ",tb2.H13801 as tb2_H13801"
        sql = sql & ",tb2.H13802 as tb2_H13802"
        sql = sql & ",tb2.H13803 as tb2_H13803"
        sql = sql & ",tb2.H13804 as tb2_H13804"
        sql = sql & ",tb2.H15801 as tb2_H15801"
        sql = sql & ",tb2.H15802 as tb2_H15802"
        sql = sql & ",tb2.H15803 as tb2_H15803"
        sql = sql & ",tb2.H15804 as tb2_H15804"
        sql = sql & ",tb2.H13901 as tb2_H13901"
        sql = sql & ",tb2.H13902 as tb2_H13902"
        sql = sql & ",tb2.H13903 as tb2_H13903"
        sql = sql & ",tb2.H13904 as tb2_H13904"
        sql = sql & ",tb2.H14001 as tb2_H14001"
        sql = sql & ",tb2.H14002 as tb2_H14002"
        sql = sql & ",tb2.H14003 as tb2_H14003"
        sql = sql & ",tb2.H14004 as tb2_H14004"

        sql = sql & ",tb2.H22101 as tb2_H22101"
        sql = sql & ",tb2.H22102 as tb2_H22102"
        sql = sql & ",tb2.H22103 as tb2_H22103"
        sql = sql & ",tb2.H22104 as tb2_H22104"
        sql = sql & ",tb2.H22201 as tb2_H22201"
        sql = sql & ",tb2.H22202 as tb2_H22202"
        sql = sql & ",tb2.H22203 as tb2_H22203"
        sql = sql & ",tb2.H22204 as tb2_H22204"
        sql = sql & ",tb2.H22301 as tb2_H22301"
        sql = sql & ",tb2.H22302 as tb2_H22302"
        sql = sql & ",tb2.H22303 as tb2_H22303"
        sql = sql & ",tb2.H22304 as tb2_H22304"

        sql = sql & ",tb2.H112I as tb2_H112I"
        sql = sql & ",tb2.H115I as tb2_H115I"
        sql = sql & ",tb2.H118I as tb2_H118I"
        sql = sql & ",tb2.H131I as tb2_H131I"
        sql = sql & ",tb2.H132I as tb2_H132I"
        sql = sql & ",tb2.H152I as tb2_H152I"
        sql = sql & ",tb2.H133I as tb2_H133I"
        sql = sql & ",tb2.H134I as tb2_H134I"
        sql = sql & ",tb2.H135I as tb2_H135I"
        sql = sql & ",tb2.H155I as tb2_H155I"
        sql = sql & ",tb2.H136I as tb2_H136I"
        sql = sql & ",tb2.H137I as tb2_H137I"
        sql = sql & ",tb2.H138I as tb2_H138I"
        sql = sql & ",tb2.H158I as tb2_H158I"
        sql = sql & ",tb2.H139I as tb2_H139I"
        sql = sql & ",tb2.H140I as tb2_H140I"

        sql = sql & ",tb2.H221I as tb2_H221I"
        sql = sql & ",tb2.H222I as tb2_H222I"
        sql = sql & ",tb2.H223I as tb2_H223I"

        sql = sql & ",tb3.H17201 as tb3_H17201"
        sql = sql & ",tb3.H17202 as tb3_H17202"
        sql = sql & ",tb3.H17203 as tb3_H17203"
        sql = sql & ",tb3.H17204 as tb3_H17204"
        sql = sql & ",tb3.H17501 as tb3_H17501"
        sql = sql & ",tb3.H17502 as tb3_H17502"
        sql = sql & ",tb3.H17503 as tb3_H17503"
        sql = sql & ",tb3.H17504 as tb3_H17504"
        sql = sql & ",tb3.H17801 as tb3_H17801"
        sql = sql & ",tb3.H17802 as tb3_H17802"
        sql = sql & ",tb3.H17803 as tb3_H17803"
        sql = sql & ",tb3.H17804 as tb3_H17804"

        sql = sql & ",tb3.H19201 as tb3_H19201"
        sql = sql & ",tb3.H19202 as tb3_H19202"
        sql = sql & ",tb3.H19203 as tb3_H19203"
        sql = sql & ",tb3.H19204 as tb3_H19204"
        sql = sql & ",tb3.H19501 as tb3_H19501"
        sql = sql & ",tb3.H19502 as tb3_H19502"
        sql = sql & ",tb3.H19503 as tb3_H19503"
        sql = sql & ",tb3.H19504 as tb3_H19504"
        sql = sql & ",tb3.H19801 as tb3_H19801"
        sql = sql & ",tb3.H19802 as tb3_H19802"
        sql = sql & ",tb3.H19803 as tb3_H19803"
        sql = sql & ",tb3.H19804 as tb3_H19804"


        sql = sql & ",tb3.H172I as tb3_H172I"
        sql = sql & ",tb3.H175I as tb3_H175I"
        sql = sql & ",tb3.H178I as tb3_H178I"
        sql = sql & ",tb3.H192I as tb3_H192I"
        sql = sql & ",tb3.H195I as tb3_H195I"
        sql = sql & ",tb3.H198I as tb3_H198I"

        ' tb1 drives the query. Its key columns are the ones compared with gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and the ones both joins are matched against. Its PKSEQ selects the
        ' first row written in each iteration.
        sql = sql & " from 様式24HF04 as tb1"
        ' Both joins are inner joins on 年度, 都道府県番号 and 保険者番号. An insurer is therefore recalculated
        ' only when it has a row in all three of 様式24HF04, 様式24HF042 and 様式24HF043. If any one of
        ' the three rows is missing, none of the three tables is updated for that insurer. If a
        ' table held two rows for the same key, the join would return one result row per
        ' combination. Each of those rows would then be written by its own PKSEQ, and the single
        ' rows of the other tables would be written again with the same values.
        sql = sql & " inner join 様式24HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is matched against tb1's keys rather than tb2's. Since both joins test equality on
        ' the same three columns, a result row exists only where all three tables carry the same
        ' 年度, 都道府県番号 and 保険者番号.
        sql = sql & " inner join 様式24HF043 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        '管理者 / 一般用保険者 0, 1)
        sql = sql & "  where tb1.年度 =  '" & Replace(CStr(gﾈﾝﾄﾞ), "'", "''") & "' " & _
                    " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
                    "  and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & _
                    " or  ( " & gikbn1.ToString & "= 1 " & " and  " & " (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号" & "  and " & " HCD = tb1.保険者番号) " & " = 1)) "
        ' The filter built above always keeps only rows whose tb1.年度 equals gﾈﾝﾄﾞ and whose 都道府県番号
        ' equals gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. gikbn1 is pasted into the SQL as a number, so the database picks
        ' the branch by evaluating "0 = 0" or "1 = 1". With 0, only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is
        ' kept. With 1, every insurer is kept whose 保険者マスタ row for the same TCD and HCD has SEL =
        ' 1. Any other value makes both branches false, so no row is selected and the method
        ' returns True without writing anything. The subquery is compared as a single value, so
        ' 保険者マスタ must hold at most one row per TCD and HCD pair. An insurer with no master row
        ' yields NULL, which never equals 1, so mode 1 leaves it out.
        Try
            ' If this call throws, DR stays Nothing, the Catch wraps the error, and the Finally
            ' block skips disposal. Otherwise the reader stays open across the whole loop, while
            ' the three UPDATE statements per row run, and is disposed only in Finally. gikbn1 is
            ' already part of the text, so the choice between the two insurer filters is fixed
            ' before the call.
            DR = db.ExecuteSql2(sql)
            ' sql_u is given a fresh "UPDATE ... SET " header before each of the three statements.
            ' No text from one statement, or from a previous insurer, carries over. Those header
            ' lines must stay plain assignments rather than appends.
            Dim sql_u As String
            ' With no matching rows, nothing is written and the method still returns True.
            If DR.HasRows = True Then
                ' Each iteration performs 240 Refer2 lookups (120 products of two factors each)
                ' and 5 Refer lookups, followed by three UPDATE statements. Example: 30 insurers
                ' selected in mode 1 means 7,350 lookups and 90 updates.
                Do While DR.Read
                    ' The three key values come from tb1, and every lookup below filters on them.
                    ' Every source value therefore belongs to the same 年度, 都道府県番号 and 保険者番号 as the
                    ' rows being written. In each criterion 年度 is placed between apostrophes,
                    ' while the two numbers are placed without quotes. A NULL in any of these
                    ' three columns cannot be converted to Date or Decimal and raises an exception
                    ' here. That ends the whole run through the Catch below, after earlier
                    ' insurers have already been written.
                    Dim nendo As Date = DR("tb1_年度")
                    ' nendo, declared just above, becomes text through VB's string conversion.
                    ' That conversion uses the current culture's short date pattern and omits a
                    ' midnight time, and the database has to read the text between apostrophes as
                    ' the same 年度. Reading the reader's Object value straight into Date or Decimal
                    ' relies on implicit conversion, which compiles only with Option Strict Off.
                    Dim todofuken As Decimal = DR("tb1_都道府県番号")
                    Dim hokensya As Decimal = DR("tb1_保険者番号")

                    'H91手計算項目の抽出
                    Dim H09101 As Decimal = Refer2("様式24HF03", "H07801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01701", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Every derived cell in this method is the product of two looked-up values
                    ' with the same 01 to 04 suffix. One factor comes from 様式24HF03 or 様式24HF032,
                    ' the other from 様式24HF01, 様式24HF012 or 様式24HF013. Example: 様式24HF03.H07802 =
                    ' 3 and 様式24HF01.H01702 = 1200 give H09102 = 3600. Both factors and the target
                    ' must carry the same suffix; mixing 02 with 03 would put one column's factor
                    ' into another column's product.
                    Dim H09102 As Decimal = Refer2("様式24HF03", "H07802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01702", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H091 is 様式24HF03.H07803 times 様式24HF01.H01703. Example: 4 and
                    ' 250 give 1000, which is written to H09103 and also counted in H09303 and,
                    ' through it, in H10003.
                    Dim H09103 As Decimal = Refer2("様式24HF03", "H07803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01703", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 closes the H091 group. H091I written later is H09101 + H09102 +
                    ' H09103 + H09104, so all four products must come from their matching suffix
                    ' columns for that sum to be right.
                    Dim H09104 As Decimal = Refer2("様式24HF03", "H07804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01704", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H21x products take their first factor from 様式24HF032 and their second from
                    ' 様式24HF013, unlike H09x, which use 様式24HF03 and 様式24HF01. They are still
                    ' written to 様式24HF04 and counted in the H093 subtotal.
                    Dim H21101 As Decimal = Refer2("様式24HF032", "H11801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03701", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H211 is 様式24HF032.H11802 times 様式24HF013.H03702. The same
                    ' 様式24HF032.H11802 is read again for H22102, so a change in that source column
                    ' moves both products.
                    Dim H21102 As Decimal = Refer2("様式24HF032", "H11802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03702", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H211. Each Refer2 call repeats the full key criterion. If the
                    ' criterion is ever edited, it must be edited in both calls of every product,
                    ' otherwise the two factors of one product could come from different rows.
                    Dim H21103 As Decimal = Refer2("様式24HF032", "H11803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03703", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H211; with the other three it forms H211I. Example: H21101 to
                    ' H21104 of 20, 0, 5 and 15 give H211I = 40.
                    Dim H21104 As Decimal = Refer2("様式24HF032", "H11804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03704", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H092 products use 様式24HF03 H088 columns times 様式24HF01 H013 columns. They
                    ' share 様式24HF03 H088 with H132 below.
                    Dim H09201 As Decimal = Refer2("様式24HF03", "H08801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H092 is 様式24HF03.H08802 times 様式24HF01.H01302. Example: 2 and
                    ' 30 give 60, which enters H09302 beside H09102, H21102, H11202 and H17202.
                    Dim H09202 As Decimal = Refer2("様式24HF03", "H08802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H092 is 様式24HF03.H08803 times 様式24HF01.H01303, and it enters
                    ' H09303.
                    Dim H09203 As Decimal = Refer2("様式24HF03", "H08803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H092. All four H092 values are computed before any subtotal,
                    ' because each of H09301 to H09304 needs one of them.
                    Dim H09204 As Decimal = Refer2("様式24HF03", "H08804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' The column names passed to Refer2 belong to the source tables, not to the
                    ' locals of the same name. 様式24HF032.H09801 here has nothing to do with the
                    ' local H09801 computed further down. The same holds for 様式24HF032.H09901 and
                    ' H10001, and for 様式24HF013.H09301, H09401 and H09501. The H11x products are
                    ' computed here because the H093 subtotal needs them, but they are written to
                    ' 様式24HF042. Their first factor comes from 様式24HF032 and their second from
                    ' 様式24HF012.
                    Dim H11201 As Decimal = Refer2("様式24HF032", "H09801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H112 is 様式24HF032.H09802 times 様式24HF012.H02302. H11202 is
                    ' added into H09302 and is also written to 様式24HF042, so the same number
                    ' appears in both tables.
                    Dim H11202 As Decimal = Refer2("様式24HF032", "H09802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H112; it enters H09303 and is written to 様式24HF042.H11203.
                    Dim H11203 As Decimal = Refer2("様式24HF032", "H09803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H112. The four H112 values are added into H09301 to H09304 of
                    ' 様式24HF04, and their sum is written as H112I of 様式24HF042.
                    Dim H11204 As Decimal = Refer2("様式24HF032", "H09804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H17x products are written to 様式24HF043 but also feed the H093 subtotal
                    ' below. Their first factor is 様式24HF032 and their second is 様式24HF013.
                    ' 様式24HF013.H09301 here is a source column and is not the local subtotal
                    ' H09301.
                    Dim H17201 As Decimal = Refer2("様式24HF032", "H10801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H172 is 様式24HF032.H10802 times 様式24HF013.H09302. Example: 1.5
                    ' and 40 give 60, which is stored in 様式24HF043.H17202 and counted in H09302.
                    Dim H17202 As Decimal = Refer2("様式24HF032", "H10802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H172 is 様式24HF032.H10803 times 様式24HF013.H09303. The source
                    ' column H09303 belongs to 様式24HF013, not to the subtotal local of that name.
                    Dim H17203 As Decimal = Refer2("様式24HF032", "H10803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H172; its four values make H172I in 様式24HF043.
                    Dim H17204 As Decimal = Refer2("様式24HF032", "H10804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H09301 As Decimal = H09101 + H21101 + H09201 + H11201 + H17201
                    ' H09301 above and these three lines are the first subtotal. For each suffix
                    ' 01 to 04 it is the sum of five products: H091 + H211 + H092 + H112 + H172.
                    ' Two of the five, H112 and H172, are stored in 様式24HF042 and 様式24HF043, not
                    ' in 様式24HF04, so this subtotal depends on values owned by the other two
                    ' tables. All five products must exist before this line. Example: H09101 =
                    ' 100, H21101 = 20, H09201 = 5, H11201 = 0 and H17201 = 7 give H09301 = 132.
                    Dim H09302 As Decimal = H09102 + H21102 + H09202 + H11202 + H17202
                    ' Suffix 03 of the H093 subtotal. Example: H09103 = 1000, H21103 = 0, H09203 =
                    ' 60, H11203 = 40 and H17203 = 0 give H09303 = 1100. The locals are Decimal,
                    ' so a sum beyond Decimal's range raises an OverflowException, which ends the
                    ' run through the Catch.
                    Dim H09303 As Decimal = H09103 + H21103 + H09203 + H11203 + H17203
                    ' Suffix 04 of the H093 subtotal. H093I written later is H09301 + H09302 +
                    ' H09303 + H09304, which equals the sum of the five ...I values of its parts.
                    Dim H09304 As Decimal = H09104 + H21104 + H09204 + H11204 + H17204

                    ' The second 様式24HF04 block follows the same five-part pattern as the first.
                    ' Every source column number is one step higher: 様式24HF03 H079 and H089
                    ' instead of H078 and H088, and 様式24HF032 H119, H099 and H109 instead of H118,
                    ' H098 and H108. The second factors move from H017, H037, H013, H023 and H093
                    ' to H018, H038, H014, H024 and H094.
                    Dim H09401 As Decimal = Refer2("様式24HF03", "H07901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H094 is 様式24HF03.H07902 times 様式24HF01.H01802. The same
                    ' 様式24HF03.H07902 is read again for H13402 of 様式24HF042.
                    Dim H09402 As Decimal = Refer2("様式24HF03", "H07902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H094 is 様式24HF03.H07903 times 様式24HF01.H01803, and it enters
                    ' H09603.
                    Dim H09403 As Decimal = Refer2("様式24HF03", "H07903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H094; the four values make H094I and feed H09601 to H09604.
                    Dim H09404 As Decimal = Refer2("様式24HF03", "H07904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H212 is 様式24HF032.H11901 times 様式24HF013.H03801. It is the
                    ' second-block counterpart of H21101 and enters H09601 instead of H09301.
                    Dim H21201 As Decimal = Refer2("様式24HF032", "H11901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H212 is 様式24HF032.H11902 times 様式24HF013.H03802. The same
                    ' 様式24HF032 column is reused for H22202.
                    Dim H21202 As Decimal = Refer2("様式24HF032", "H11902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H212 is 様式24HF032.H11903 times 様式24HF013.H03803.
                    Dim H21203 As Decimal = Refer2("様式24HF032", "H11903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H212; the four values make H212I in 様式24HF04.
                    Dim H21204 As Decimal = Refer2("様式24HF032", "H11904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H095 is 様式24HF03.H08901 times 様式24HF01.H01401. It is the
                    ' counterpart of H09201 one block later and feeds H09601.
                    Dim H09501 As Decimal = Refer2("様式24HF03", "H08901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H095. The same 様式24HF03.H08902 is read again for H13502 of
                    ' 様式24HF042.
                    Dim H09502 As Decimal = Refer2("様式24HF03", "H08902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H095 is 様式24HF03.H08903 times 様式24HF01.H01403.
                    Dim H09503 As Decimal = Refer2("様式24HF03", "H08903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H095; the four values make H095I.
                    Dim H09504 As Decimal = Refer2("様式24HF03", "H08904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H115 is 様式24HF032.H09901 times 様式24HF012.H02401. It is added
                    ' into H09601 and later written to 様式24HF042.H11501.
                    Dim H11501 As Decimal = Refer2("様式24HF032", "H09901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H115 is 様式24HF032.H09902 times 様式24HF012.H02402. The same first
                    ' factor is reused for H15502.
                    Dim H11502 As Decimal = Refer2("様式24HF032", "H09902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H115, counted in H09603.
                    Dim H11503 As Decimal = Refer2("様式24HF032", "H09903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H115; the four values make H115I in 様式24HF042, not in 様式24HF04.
                    Dim H11504 As Decimal = Refer2("様式24HF032", "H09904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H175 is 様式24HF032.H10901 times 様式24HF013.H09401. It enters
                    ' H09601 here and is stored in 様式24HF043.H17501.
                    Dim H17501 As Decimal = Refer2("様式24HF032", "H10901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H175. The same 様式24HF032.H10902 is read again for H19502.
                    Dim H17502 As Decimal = Refer2("様式24HF032", "H10902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H175 is 様式24HF032.H10903 times 様式24HF013.H09403.
                    Dim H17503 As Decimal = Refer2("様式24HF032", "H10903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H175; the four values make H175I in 様式24HF043.
                    Dim H17504 As Decimal = Refer2("様式24HF032", "H10904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H09601 As Decimal = H09401 + H21201 + H09501 + H11501 + H17501
                    ' H096 subtotal: H094 + H212 + H095 + H115 + H175 per suffix, with H115 stored
                    ' in 様式24HF042 and H175 in 様式24HF043.
                    Dim H09602 As Decimal = H09402 + H21202 + H09502 + H11502 + H17502
                    ' Suffix 03 of the H096 subtotal. Example: H09403 = 30, H21203 = 10, H09503 =
                    ' 0, H11503 = 5 and H17503 = 5 give H09603 = 50.
                    Dim H09603 As Decimal = H09403 + H21203 + H09503 + H11503 + H17503
                    ' Suffix 04 of the H096 subtotal; H09604 is one of the three parts of H10004
                    ' below.
                    Dim H09604 As Decimal = H09404 + H21204 + H09504 + H11504 + H17504

                    ' The third 様式24HF04 block moves every source column one step further again:
                    ' 様式24HF03 H080 and H090, 様式24HF032 H120, H100 and H110, and second factors
                    ' H019, H039, H015, H025 and H095.
                    Dim H09701 As Decimal = Refer2("様式24HF03", "H08001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H097 is 様式24HF03.H08002 times 様式24HF01.H01902. The same
                    ' 様式24HF03 column is reused for H13702.
                    Dim H09702 As Decimal = Refer2("様式24HF03", "H08002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H097 is 様式24HF03.H08003 times 様式24HF01.H01903.
                    Dim H09703 As Decimal = Refer2("様式24HF03", "H08003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H097; the four values make H097I and feed the H099 subtotal.
                    Dim H09704 As Decimal = Refer2("様式24HF03", "H08004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H213 is 様式24HF032.H12001 times 様式24HF013.H03901. It is the
                    ' third-block counterpart of H21101 and H21201.
                    Dim H21301 As Decimal = Refer2("様式24HF032", "H12001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H213. The same 様式24HF032.H12002 is read again for H22302.
                    Dim H21302 As Decimal = Refer2("様式24HF032", "H12002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H213 is 様式24HF032.H12003 times 様式24HF013.H03903.
                    Dim H21303 As Decimal = Refer2("様式24HF032", "H12003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H213; the four values make H213I.
                    Dim H21304 As Decimal = Refer2("様式24HF032", "H12004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H03904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H098 is 様式24HF03.H09001 times 様式24HF01.H01501. This local
                    ' H09801 is a product written to 様式24HF04; the 様式24HF032.H09801 read for
                    ' H11201 and H15201 is a different column.
                    Dim H09801 As Decimal = Refer2("様式24HF03", "H09001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H098. The same 様式24HF03.H09002 is reused for H13802.
                    Dim H09802 As Decimal = Refer2("様式24HF03", "H09002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H098 is 様式24HF03.H09003 times 様式24HF01.H01503.
                    Dim H09803 As Decimal = Refer2("様式24HF03", "H09003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H098; the four values make H098I.
                    Dim H09804 As Decimal = Refer2("様式24HF03", "H09004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF01", "H01504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' 様式24HF032.H10001 is a source column; it is not the local grand total H10001
                    ' declared later.
                    Dim H11801 As Decimal = Refer2("様式24HF032", "H10001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H118 is 様式24HF032.H10002 times 様式24HF012.H02502. It enters
                    ' H09902 and is written to 様式24HF042.H11802.
                    Dim H11802 As Decimal = Refer2("様式24HF032", "H10002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H118 is 様式24HF032.H10003 times 様式24HF012.H02503.
                    Dim H11803 As Decimal = Refer2("様式24HF032", "H10003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H118; the four values make H118I in 様式24HF042.
                    Dim H11804 As Decimal = Refer2("様式24HF032", "H10004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H02504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H178 is 様式24HF032.H11001 times 様式24HF013.H09501. It enters
                    ' H09901 and is stored in 様式24HF043.H17801.
                    Dim H17801 As Decimal = Refer2("様式24HF032", "H11001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H178. The same 様式24HF032.H11002 is read again for H19802.
                    Dim H17802 As Decimal = Refer2("様式24HF032", "H11002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H178 is 様式24HF032.H11003 times 様式24HF013.H09503.
                    Dim H17803 As Decimal = Refer2("様式24HF032", "H11003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H178; this is the last product needed before the H099 subtotal
                    ' can be formed.
                    Dim H17804 As Decimal = Refer2("様式24HF032", "H11004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H09504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H09901 As Decimal = H09701 + H21301 + H09801 + H11801 + H17801
                    ' H099 subtotal: H097 + H213 + H098 + H118 + H178 per suffix, with H118 stored
                    ' in 様式24HF042 and H178 in 様式24HF043.
                    Dim H09902 As Decimal = H09702 + H21302 + H09802 + H11802 + H17802
                    ' Suffix 03 of the H099 subtotal. Example: H09703 = 8, H21303 = 2, H09803 = 6,
                    ' H11803 = 0 and H17803 = 2 give H09903 = 18.
                    Dim H09903 As Decimal = H09703 + H21303 + H09803 + H11803 + H17803
                    ' Suffix 04 of the H099 subtotal. All three subtotals now exist, which the
                    ' grand totals below need.
                    Dim H09904 As Decimal = H09704 + H21304 + H09804 + H11804 + H17804
                    ' The grand total per suffix is built only from the three subtotals: H10001 =
                    ' H09301 + H09601 + H09901. Example: 132 + 50 + 18 = 200. Each subtotal
                    ' already includes the products stored in 様式24HF042 and 様式24HF043, so this
                    ' total includes them too.
                    Dim H10001 As Decimal = H09301 + H09601 + H09901
                    ' Suffix 02 of the grand total. It is built only from the three subtotals,
                    ' never from the products directly, so a product left out of its subtotal
                    ' would also be missing here.
                    Dim H10002 As Decimal = H09302 + H09602 + H09902
                    ' Suffix 03 of the grand total. With the examples above, H09303 = 1100, H09603
                    ' = 50 and H09903 = 18 give H10003 = 1168.
                    Dim H10003 As Decimal = H09303 + H09603 + H09903
                    ' Suffix 04 of the grand total; H100I written later is H10001 + H10002 +
                    ' H10003 + H10004.
                    Dim H10004 As Decimal = H09304 + H09604 + H09904

                    ' The 様式24HF042 products reuse the first factors of the 様式24HF04 products and
                    ' change only the second factor. H13101 takes the same 様式24HF03.H07801 as
                    ' H09101 but multiplies it by 様式24HF012.H05701 instead of 様式24HF01.H01701. In
                    ' the same way, H22x reuses the 様式24HF032 factor of H21x, H15x reuses that of
                    ' H11x, and H19x reuses that of H17x. Changing a first-factor column on one
                    ' side does not change it on the other side.
                    Dim H13101 As Decimal = Refer2("様式24HF03", "H07801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05701", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H131 is 様式24HF03.H07802 times 様式24HF012.H05702. Example: the
                    ' same 3 that gave H09102 = 3600, multiplied by 500, gives H13102 = 1500.
                    Dim H13102 As Decimal = Refer2("様式24HF03", "H07802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05702", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H131 is 様式24HF03.H07803 times 様式24HF012.H05703.
                    Dim H13103 As Decimal = Refer2("様式24HF03", "H07803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05703", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H131; the four values make H131I in 様式24HF042.
                    Dim H13104 As Decimal = Refer2("様式24HF03", "H07804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05704", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H22x products use the same 様式24HF032 H118 factor as H21x but multiply it by
                    ' 様式24HF013 H077 instead of H037. They are stored in 様式24HF042.
                    Dim H22101 As Decimal = Refer2("様式24HF032", "H11801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07701", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H221 is 様式24HF032.H11802 times 様式24HF013.H07702. This is the
                    ' same first factor as H21102, paired with a different second column.
                    Dim H22102 As Decimal = Refer2("様式24HF032", "H11802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07702", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H221 is 様式24HF032.H11803 times 様式24HF013.H07703.
                    Dim H22103 As Decimal = Refer2("様式24HF032", "H11803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07703", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H221; the four values make H221I.
                    Dim H22104 As Decimal = Refer2("様式24HF032", "H11804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07704", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H132 is 様式24HF03.H08801 times 様式24HF012.H05301, with the same
                    ' first factor as H09201.
                    Dim H13201 As Decimal = Refer2("様式24HF03", "H08801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H132 is 様式24HF03.H08802 times 様式24HF012.H05302. Example: the 2
                    ' used for H09202, times 6, gives 12.
                    Dim H13202 As Decimal = Refer2("様式24HF03", "H08802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H132 is 様式24HF03.H08803 times 様式24HF012.H05303.
                    Dim H13203 As Decimal = Refer2("様式24HF03", "H08803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H132; the four values make H132I.
                    Dim H13204 As Decimal = Refer2("様式24HF03", "H08804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H15x products use the same 様式24HF032 H098 factor as H11x but multiply it by
                    ' 様式24HF012 H063 instead of H023.
                    Dim H15201 As Decimal = Refer2("様式24HF032", "H09801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H152 is 様式24HF032.H09802 times 様式24HF012.H06302, with the same
                    ' first factor as H11202.
                    Dim H15202 As Decimal = Refer2("様式24HF032", "H09802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H152 is 様式24HF032.H09803 times 様式24HF012.H06303.
                    Dim H15203 As Decimal = Refer2("様式24HF032", "H09803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H152; the four values make H152I in 様式24HF042.
                    Dim H15204 As Decimal = Refer2("様式24HF032", "H09804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' H19x products use the same 様式24HF032 H108 factor as H17x but multiply it by
                    ' 様式24HF013 H113 instead of H093. They are stored in 様式24HF043 and feed the
                    ' H133 subtotal.
                    Dim H19201 As Decimal = Refer2("様式24HF032", "H10801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11301", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H192 is 様式24HF032.H10802 times 様式24HF013.H11302. Example: the
                    ' 1.5 that gave H17202 = 60, times 20, gives 30.
                    Dim H19202 As Decimal = Refer2("様式24HF032", "H10802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11302", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H192 is 様式24HF032.H10803 times 様式24HF013.H11303.
                    Dim H19203 As Decimal = Refer2("様式24HF032", "H10803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11303", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H192; the four values make H192I in 様式24HF043.
                    Dim H19204 As Decimal = Refer2("様式24HF032", "H10804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11304", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H13301 As Decimal = H13101 + H22101 + H13201 + H15201 + H19201
                    ' H13301 above and these lines are the first 様式24HF042 subtotal: H131 + H221 +
                    ' H132 + H152 + H192 per suffix. H192 is stored in 様式24HF043. Example: 40 + 0
                    ' + 12 + 8 + 5 = 65.
                    Dim H13302 As Decimal = H13102 + H22102 + H13202 + H15202 + H19202
                    ' Suffix 03 of the H133 subtotal: H13103 + H22103 + H13203 + H15203 + H19203.
                    Dim H13303 As Decimal = H13103 + H22103 + H13203 + H15203 + H19203
                    ' Suffix 04 of the H133 subtotal; H133I later is the sum of H13301 to H13304.
                    Dim H13304 As Decimal = H13104 + H22104 + H13204 + H15204 + H19204

                    ' The second 様式24HF042 block follows the same pattern with every source column
                    ' one step higher. The first factors are the same as those of H094, H212,
                    ' H095, H115 and H175; the second factors are 様式24HF012 H058, 様式24HF013 H078,
                    ' 様式24HF012 H054, 様式24HF012 H064 and 様式24HF013 H114.
                    Dim H13401 As Decimal = Refer2("様式24HF03", "H07901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H134 is 様式24HF03.H07902 times 様式24HF012.H05802.
                    Dim H13402 As Decimal = Refer2("様式24HF03", "H07902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H134 is 様式24HF03.H07903 times 様式24HF012.H05803.
                    Dim H13403 As Decimal = Refer2("様式24HF03", "H07903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H134; the four values make H134I.
                    Dim H13404 As Decimal = Refer2("様式24HF03", "H07904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H222 is 様式24HF032.H11901 times 様式24HF013.H07801, with the same
                    ' first factor as H21201.
                    Dim H22201 As Decimal = Refer2("様式24HF032", "H11901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07801", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H222 is 様式24HF032.H11902 times 様式24HF013.H07802.
                    Dim H22202 As Decimal = Refer2("様式24HF032", "H11902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07802", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H222 is 様式24HF032.H11903 times 様式24HF013.H07803.
                    Dim H22203 As Decimal = Refer2("様式24HF032", "H11903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07803", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H222; the four values make H222I.
                    Dim H22204 As Decimal = Refer2("様式24HF032", "H11904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07804", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H135 is 様式24HF03.H08901 times 様式24HF012.H05401, with the same
                    ' first factor as H09501.
                    Dim H13501 As Decimal = Refer2("様式24HF03", "H08901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H135 is 様式24HF03.H08902 times 様式24HF012.H05402.
                    Dim H13502 As Decimal = Refer2("様式24HF03", "H08902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H135 is 様式24HF03.H08903 times 様式24HF012.H05403.
                    Dim H13503 As Decimal = Refer2("様式24HF03", "H08903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H135; the four values make H135I.
                    Dim H13504 As Decimal = Refer2("様式24HF03", "H08904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H155 is 様式24HF032.H09901 times 様式24HF012.H06401, with the same
                    ' first factor as H11501.
                    Dim H15501 As Decimal = Refer2("様式24HF032", "H09901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H155 is 様式24HF032.H09902 times 様式24HF012.H06402.
                    Dim H15502 As Decimal = Refer2("様式24HF032", "H09902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H155 is 様式24HF032.H09903 times 様式24HF012.H06403.
                    Dim H15503 As Decimal = Refer2("様式24HF032", "H09903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H155; the four values make H155I.
                    Dim H15504 As Decimal = Refer2("様式24HF032", "H09904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H195 is 様式24HF032.H10901 times 様式24HF013.H11401, with the same
                    ' first factor as H17501. It is stored in 様式24HF043 and feeds H13601.
                    Dim H19501 As Decimal = Refer2("様式24HF032", "H10901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11401", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H195 is 様式24HF032.H10902 times 様式24HF013.H11402.
                    Dim H19502 As Decimal = Refer2("様式24HF032", "H10902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11402", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H195 is 様式24HF032.H10903 times 様式24HF013.H11403.
                    Dim H19503 As Decimal = Refer2("様式24HF032", "H10903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11403", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H195; the four values make H195I.
                    Dim H19504 As Decimal = Refer2("様式24HF032", "H10904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11404", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H13601 As Decimal = H13401 + H22201 + H13501 + H15501 + H19501
                    ' H136 subtotal: H134 + H222 + H135 + H155 + H195 per suffix, with H195 stored
                    ' in 様式24HF043.
                    Dim H13602 As Decimal = H13402 + H22202 + H13502 + H15502 + H19502
                    ' Suffix 03 of the H136 subtotal: H13403 + H22203 + H13503 + H15503 + H19503.
                    Dim H13603 As Decimal = H13403 + H22203 + H13503 + H15503 + H19503
                    ' Suffix 04 of the H136 subtotal, which feeds H14004.
                    Dim H13604 As Decimal = H13404 + H22204 + H13504 + H15504 + H19504

                    ' The third 様式24HF042 block moves one step further: first factors as for H097,
                    ' H213, H098, H118 and H178; second factors 様式24HF012 H059, 様式24HF013 H079,
                    ' 様式24HF012 H055, 様式24HF012 H065 and 様式24HF013 H115.
                    Dim H13701 As Decimal = Refer2("様式24HF03", "H08001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H137 is 様式24HF03.H08002 times 様式24HF012.H05902, with the same
                    ' first factor as H09702.
                    Dim H13702 As Decimal = Refer2("様式24HF03", "H08002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H137 is 様式24HF03.H08003 times 様式24HF012.H05903.
                    Dim H13703 As Decimal = Refer2("様式24HF03", "H08003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H137; the four values make H137I.
                    Dim H13704 As Decimal = Refer2("様式24HF03", "H08004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H223 is 様式24HF032.H12001 times 様式24HF013.H07901, with the same
                    ' first factor as H21301.
                    Dim H22301 As Decimal = Refer2("様式24HF032", "H12001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07901", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H223 is 様式24HF032.H12002 times 様式24HF013.H07902.
                    Dim H22302 As Decimal = Refer2("様式24HF032", "H12002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07902", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H223 is 様式24HF032.H12003 times 様式24HF013.H07903.
                    Dim H22303 As Decimal = Refer2("様式24HF032", "H12003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07903", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H223; the four values make H223I.
                    Dim H22304 As Decimal = Refer2("様式24HF032", "H12004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H07904", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H138 is 様式24HF03.H09001 times 様式24HF012.H05501, with the same
                    ' first factor as the local H09801.
                    Dim H13801 As Decimal = Refer2("様式24HF03", "H09001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H138 is 様式24HF03.H09002 times 様式24HF012.H05502.
                    Dim H13802 As Decimal = Refer2("様式24HF03", "H09002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H138 is 様式24HF03.H09003 times 様式24HF012.H05503.
                    Dim H13803 As Decimal = Refer2("様式24HF03", "H09003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H138; the four values make H138I.
                    Dim H13804 As Decimal = Refer2("様式24HF03", "H09004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H05504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H158 takes the same first factor as H11801, 様式24HF032's column
                    ' H10001, and multiplies it by 様式24HF012.H06501. The local grand total of that
                    ' name plays no part here.
                    Dim H15801 As Decimal = Refer2("様式24HF032", "H10001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H158 is 様式24HF032.H10002 times 様式24HF012.H06502.
                    Dim H15802 As Decimal = Refer2("様式24HF032", "H10002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H158 is 様式24HF032.H10003 times 様式24HF012.H06503.
                    Dim H15803 As Decimal = Refer2("様式24HF032", "H10003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H158; the four values make H158I.
                    Dim H15804 As Decimal = Refer2("様式24HF032", "H10004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF012", "H06504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    ' Suffix 01 of H198 is 様式24HF032.H11001 times 様式24HF013.H11501, with the same
                    ' first factor as H17801. It is stored in 様式24HF043 and feeds H13901.
                    Dim H19801 As Decimal = Refer2("様式24HF032", "H11001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11501", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 02 of H198 is 様式24HF032.H11002 times 様式24HF013.H11502.
                    Dim H19802 As Decimal = Refer2("様式24HF032", "H11002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11502", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 03 of H198 is 様式24HF032.H11003 times 様式24HF013.H11503.
                    Dim H19803 As Decimal = Refer2("様式24HF032", "H11003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11503", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")
                    ' Suffix 04 of H198. It is the last of the 240 Refer2 calls in one iteration,
                    ' and everything after it is arithmetic on locals and statement building.
                    Dim H19804 As Decimal = Refer2("様式24HF032", "H11004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "") * _
                             Refer2("様式24HF013", "H11504", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, "")

                    'sum
                    Dim H13901 As Decimal = H13701 + H22301 + H13801 + H15801 + H19801
                    ' H139 subtotal: H137 + H223 + H138 + H158 + H198 per suffix, with H198 stored
                    ' in 様式24HF043.
                    Dim H13902 As Decimal = H13702 + H22302 + H13802 + H15802 + H19802
                    ' Suffix 03 of the H139 subtotal: H13703 + H22303 + H13803 + H15803 + H19803.
                    Dim H13903 As Decimal = H13703 + H22303 + H13803 + H15803 + H19803
                    ' Suffix 04 of the H139 subtotal; all three 様式24HF042 subtotals now exist for
                    ' the totals below.
                    Dim H13904 As Decimal = H13704 + H22304 + H13804 + H15804 + H19804
                    ' The 様式24HF042 totals have the same shape: H14001 = H13301 + H13601 + H13901.
                    ' Example: 65 + 30 + 5 = 100. They include the H192, H195 and H198 products,
                    ' which are stored in 様式24HF043.
                    Dim H14001 As Decimal = H13301 + H13601 + H13901
                    ' Suffix 02 of the 様式24HF042 total: H13302 + H13602 + H13902.
                    Dim H14002 As Decimal = H13302 + H13602 + H13902
                    ' Suffix 03 of the 様式24HF042 total; like the 様式24HF04 totals, it is summed
                    ' only from subtotals.
                    Dim H14003 As Decimal = H13303 + H13603 + H13903
                    ' Suffix 04 of the 様式24HF042 total; H140I later is H14001 + H14002 + H14003 +
                    ' H14004.
                    Dim H14004 As Decimal = H13304 + H13604 + H13904

                    '様式2-4－4-01
                    sql_u = "UPDATE 様式24HF04 SET "
                    ' H01001 to H01004 are copied as text from 様式24HF02 through Refer, not
                    ' multiplied through Refer2. Apostrophes in the copied value are doubled so it
                    ' stays one SQL literal. Only the first assignment in the SET list has no
                    ' leading comma; keep it that way when reordering.
                    sql_u = sql_u & " H01001 =  '" & Replace(Refer("様式24HF02", "H01001", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, ""), "'", "''") & "'"
                    ' H01002 is copied the same way as H01001. Each of the four copies issues its
                    ' own Refer lookup against 様式24HF02 with the same key criterion.
                    sql_u = sql_u & ",H01002 =  '" & Replace(Refer("様式24HF02", "H01002", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, ""), "'", "''") & "'"
                    ' H01003, copied from 様式24HF02.H01003 and quoted as text.
                    sql_u = sql_u & ",H01003 =  '" & Replace(Refer("様式24HF02", "H01003", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, ""), "'", "''") & "'"
                    ' H01004 is the last of the four copied columns; the numeric assignments
                    ' follow.
                    sql_u = sql_u & ",H01004 =  '" & Replace(Refer("様式24HF02", "H01004", "年度 = '" & nendo & "' And " & _
                                           "都道府県番号 = " & todofuken & " And " & _
                                           "保険者番号 = " & hokensya, ""), "'", "''") & "'"
                    ' Numbers are written unquoted. Each local has the same name as its target
                    ' column, so renaming a column means renaming it both in the Dim and in this
                    ' SET list.
                    sql_u = sql_u & ",H09101 =  " & H09101
                    ' Each Decimal is joined with &, which formats it with the current culture's
                    ' number format. The resulting text must be read by the database as a numeric
                    ' literal, because no quotes surround it.
                    sql_u = sql_u & ",H09102 =  " & H09102
                    sql_u = sql_u & ",H09103 =  " & H09103
                    sql_u = sql_u & ",H09104 =  " & H09104
                    ' H21101 to H21104 sit in 様式24HF04 even though their factors come from
                    ' 様式24HF032 and 様式24HF013.
                    sql_u = sql_u & ",H21101 =  " & H21101
                    sql_u = sql_u & ",H21102 =  " & H21102
                    sql_u = sql_u & ",H21103 =  " & H21103
                    sql_u = sql_u & ",H21104 =  " & H21104
                    ' H09201 to H09204 come next in the SET list. The order within SET does not
                    ' matter to the database, only that each column appears once.
                    sql_u = sql_u & ",H09201 =  " & H09201
                    sql_u = sql_u & ",H09202 =  " & H09202
                    sql_u = sql_u & ",H09203 =  " & H09203
                    sql_u = sql_u & ",H09204 =  " & H09204
                    ' H09301 is written in this first statement, while two of its parts, H11201
                    ' and H17201, are written only by the second and third statements of the same
                    ' iteration.
                    sql_u = sql_u & ",H09301 =  " & H09301
                    sql_u = sql_u & ",H09302 =  " & H09302
                    sql_u = sql_u & ",H09303 =  " & H09303
                    sql_u = sql_u & ",H09304 =  " & H09304
                    ' The second block, H094 to H096, is written in the same order as it was
                    ' computed.
                    sql_u = sql_u & ",H09401 =  " & H09401
                    sql_u = sql_u & ",H09402 =  " & H09402
                    sql_u = sql_u & ",H09403 =  " & H09403
                    sql_u = sql_u & ",H09404 =  " & H09404
                    sql_u = sql_u & ",H21201 =  " & H21201
                    sql_u = sql_u & ",H21202 =  " & H21202
                    sql_u = sql_u & ",H21203 =  " & H21203
                    sql_u = sql_u & ",H21204 =  " & H21204
                    sql_u = sql_u & ",H09501 =  " & H09501
                    sql_u = sql_u & ",H09502 =  " & H09502
                    sql_u = sql_u & ",H09503 =  " & H09503
                    sql_u = sql_u & ",H09504 =  " & H09504
                    ' H09601 to H09604 hold the second subtotal, including the H115 and H175
                    ' products stored in the other two tables.
                    sql_u = sql_u & ",H09601 =  " & H09601
                    sql_u = sql_u & ",H09602 =  " & H09602
                    sql_u = sql_u & ",H09603 =  " & H09603
                    sql_u = sql_u & ",H09604 =  " & H09604
                    sql_u = sql_u & ",H09701 =  " & H09701
                    sql_u = sql_u & ",H09702 =  " & H09702
                    sql_u = sql_u & ",H09703 =  " & H09703
                    sql_u = sql_u & ",H09704 =  " & H09704
                    sql_u = sql_u & ",H21301 =  " & H21301
                    sql_u = sql_u & ",H21302 =  " & H21302
                    sql_u = sql_u & ",H21303 =  " & H21303
                    sql_u = sql_u & ",H21304 =  " & H21304
                    sql_u = sql_u & ",H09801 =  " & H09801
                    sql_u = sql_u & ",H09802 =  " & H09802
                    sql_u = sql_u & ",H09803 =  " & H09803
                    sql_u = sql_u & ",H09804 =  " & H09804
                    ' H09901 to H09904 hold the third subtotal, including H118 and H178.
                    sql_u = sql_u & ",H09901 =  " & H09901
                    sql_u = sql_u & ",H09902 =  " & H09902
                    sql_u = sql_u & ",H09903 =  " & H09903
                    sql_u = sql_u & ",H09904 =  " & H09904
                    ' H10001 to H10004 hold the per-suffix grand totals. With the suffix 01
                    ' subtotals 132, 50 and 18, H10001 = 200.
                    sql_u = sql_u & ",H10001 =  " & H10001
                    sql_u = sql_u & ",H10002 =  " & H10002
                    sql_u = sql_u & ",H10003 =  " & H10003
                    ' The last numeric assignment for suffix columns; the ...I sums follow.
                    sql_u = sql_u & ",H10004 =  " & H10004

                    ' Each ...I column is the sum of its four suffix columns. It is computed from
                    ' the in-memory values rather than from stored data, so it always matches the
                    ' four values written in the same statement. Example: H09101 to H09104 = 10,
                    ' 20, 30 and 40 give H091I = 100. Every subtotal and total is a per-suffix
                    ' sum, so H093I = H091I + H211I + H092I + H112I + H172I, and H100I = H093I +
                    ' H096I + H099I, although the H112I and H172I parts are stored in the other
                    ' two tables.
                    sql_u = sql_u & ",H091I =  " & H09101 + H09102 + H09103 + H09104
                    ' In VB, + binds tighter than &, so the four Decimals are added before the
                    ' result is joined to the text. Example: 20, 0, 5 and 15 give "40", not
                    ' "200515". Replacing + with & here would change the written value.
                    sql_u = sql_u & ",H211I =  " & H21101 + H21102 + H21103 + H21104
                    sql_u = sql_u & ",H092I =  " & H09201 + H09202 + H09203 + H09204
                    ' H093I is the sum of the four H093 subtotals. It also equals H091I + H211I +
                    ' H092I + H112I + H172I, even though the last two are stored elsewhere.
                    sql_u = sql_u & ",H093I =  " & H09301 + H09302 + H09303 + H09304
                    sql_u = sql_u & ",H094I =  " & H09401 + H09402 + H09403 + H09404
                    sql_u = sql_u & ",H212I =  " & H21201 + H21202 + H21203 + H21204
                    sql_u = sql_u & ",H095I =  " & H09501 + H09502 + H09503 + H09504
                    ' H096I is the sum of H09601 to H09604. Example: 50, 50, 50 and 50 give 200.
                    sql_u = sql_u & ",H096I =  " & H09601 + H09602 + H09603 + H09604
                    sql_u = sql_u & ",H097I =  " & H09701 + H09702 + H09703 + H09704
                    sql_u = sql_u & ",H213I =  " & H21301 + H21302 + H21303 + H21304
                    sql_u = sql_u & ",H098I =  " & H09801 + H09802 + H09803 + H09804
                    ' H099I is the sum of H09901 to H09904.
                    sql_u = sql_u & ",H099I =  " & H09901 + H09902 + H09903 + H09904
                    ' H100I is the sum of the four grand totals, and so also H093I + H096I +
                    ' H099I.
                    sql_u = sql_u & ",H100I =  " & H10001 + H10002 + H10003 + H10004
                    ' 算定省令 names its key columns NENDO, TCD and HCD rather than 年度, 都道府県番号 and
                    ' 保険者番号; the same three values are used for them. The result is quoted as text
                    ' with apostrophes doubled, like H01001.
                    sql_u = sql_u & ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & nendo & "' And " & _
                                             "TCD = " & todofuken & " And " & _
                                             "HCD = " & hokensya, ""), "'", "''") & "'"

                    ' The row is chosen by the PKSEQ that was read, not by its key columns. Only
                    ' the row returned by the join is written.
                    sql_u += " where PKSEQ = " & DR("tb1_PKSEQ") & ";"
                    ' Each of the three tables gets its own UPDATE per insurer. These run while DR
                    ' is still open on this row, so db must accept statements on its connection
                    ' while a reader is active. This method does not group the three statements
                    ' together. If the second or third one fails, the earlier updates for this
                    ' insurer and for all previous insurers are not undone here.
                    db.ExecuteSql(sql_u)


                    '様式2-4－4-02
                    sql_u = "UPDATE 様式24HF042 SET "
                    ' 様式24HF042 receives its own H13x, H22x and H15x products, their subtotals and
                    ' totals. It also receives the H112, H115 and H118 products, which were
                    ' already counted in the 様式24HF04 subtotals H093, H096 and H099.
                    sql_u = sql_u & " H11201 =  " & H11201
                    ' Every value in this statement is a local already computed in this iteration.
                    ' The H112, H115 and H118 columns therefore match the amounts counted in the
                    ' 様式24HF04 subtotals written just before.
                    sql_u = sql_u & ",H11202 =  " & H11202
                    sql_u = sql_u & ",H11203 =  " & H11203
                    sql_u = sql_u & ",H11204 =  " & H11204
                    sql_u = sql_u & ",H11501 =  " & H11501
                    sql_u = sql_u & ",H11502 =  " & H11502
                    sql_u = sql_u & ",H11503 =  " & H11503
                    sql_u = sql_u & ",H11504 =  " & H11504
                    sql_u = sql_u & ",H11801 =  " & H11801
                    sql_u = sql_u & ",H11802 =  " & H11802
                    sql_u = sql_u & ",H11803 =  " & H11803
                    sql_u = sql_u & ",H11804 =  " & H11804
                    ' H13101 to H13104 begin the 様式24HF042 products that reuse 様式24HF03 first
                    ' factors.
                    sql_u = sql_u & ",H13101 =  " & H13101
                    sql_u = sql_u & ",H13102 =  " & H13102
                    sql_u = sql_u & ",H13103 =  " & H13103
                    sql_u = sql_u & ",H13104 =  " & H13104
                    sql_u = sql_u & ",H22101 =  " & H22101
                    sql_u = sql_u & ",H22102 =  " & H22102
                    sql_u = sql_u & ",H22103 =  " & H22103
                    sql_u = sql_u & ",H22104 =  " & H22104
                    sql_u = sql_u & ",H13201 =  " & H13201
                    sql_u = sql_u & ",H13202 =  " & H13202
                    sql_u = sql_u & ",H13203 =  " & H13203
                    sql_u = sql_u & ",H13204 =  " & H13204
                    sql_u = sql_u & ",H15201 =  " & H15201
                    sql_u = sql_u & ",H15202 =  " & H15202
                    sql_u = sql_u & ",H15203 =  " & H15203
                    sql_u = sql_u & ",H15204 =  " & H15204
                    ' H13301 to H13304 are the first 様式24HF042 subtotal. They include H19201 to
                    ' H19204, which the third statement writes to 様式24HF043.
                    sql_u = sql_u & ",H13301 =  " & H13301
                    sql_u = sql_u & ",H13302 =  " & H13302
                    sql_u = sql_u & ",H13303 =  " & H13303
                    sql_u = sql_u & ",H13304 =  " & H13304
                    sql_u = sql_u & ",H13401 =  " & H13401
                    sql_u = sql_u & ",H13402 =  " & H13402
                    sql_u = sql_u & ",H13403 =  " & H13403
                    sql_u = sql_u & ",H13404 =  " & H13404
                    sql_u = sql_u & ",H22201 =  " & H22201
                    sql_u = sql_u & ",H22202 =  " & H22202
                    sql_u = sql_u & ",H22203 =  " & H22203
                    sql_u = sql_u & ",H22204 =  " & H22204
                    sql_u = sql_u & ",H13501 =  " & H13501
                    sql_u = sql_u & ",H13502 =  " & H13502
                    sql_u = sql_u & ",H13503 =  " & H13503
                    sql_u = sql_u & ",H13504 =  " & H13504
                    sql_u = sql_u & ",H15501 =  " & H15501
                    sql_u = sql_u & ",H15502 =  " & H15502
                    sql_u = sql_u & ",H15503 =  " & H15503
                    sql_u = sql_u & ",H15504 =  " & H15504
                    ' H13601 to H13604 are the second 様式24HF042 subtotal, including the H195
                    ' products.
                    sql_u = sql_u & ",H13601 =  " & H13601
                    sql_u = sql_u & ",H13602 =  " & H13602
                    sql_u = sql_u & ",H13603 =  " & H13603
                    sql_u = sql_u & ",H13604 =  " & H13604
                    sql_u = sql_u & ",H13701 =  " & H13701
                    sql_u = sql_u & ",H13702 =  " & H13702
                    sql_u = sql_u & ",H13703 =  " & H13703
                    sql_u = sql_u & ",H13704 =  " & H13704
                    sql_u = sql_u & ",H22301 =  " & H22301
                    sql_u = sql_u & ",H22302 =  " & H22302
                    sql_u = sql_u & ",H22303 =  " & H22303
                    sql_u = sql_u & ",H22304 =  " & H22304
                    sql_u = sql_u & ",H13801 =  " & H13801
                    sql_u = sql_u & ",H13802 =  " & H13802
                    sql_u = sql_u & ",H13803 =  " & H13803
                    sql_u = sql_u & ",H13804 =  " & H13804
                    sql_u = sql_u & ",H15801 =  " & H15801
                    sql_u = sql_u & ",H15802 =  " & H15802
                    sql_u = sql_u & ",H15803 =  " & H15803
                    sql_u = sql_u & ",H15804 =  " & H15804
                    ' H13901 to H13904 are the third 様式24HF042 subtotal, including the H198
                    ' products.
                    sql_u = sql_u & ",H13901 =  " & H13901
                    sql_u = sql_u & ",H13902 =  " & H13902
                    sql_u = sql_u & ",H13903 =  " & H13903
                    sql_u = sql_u & ",H13904 =  " & H13904
                    ' H14001 to H14004 are the per-suffix 様式24HF042 totals. With the example
                    ' subtotals 65, 30 and 5, H14001 = 100.
                    sql_u = sql_u & ",H14001 =  " & H14001
                    sql_u = sql_u & ",H14002 =  " & H14002
                    sql_u = sql_u & ",H14003 =  " & H14003
                    ' The last suffix assignment in this statement; the ...I sums follow with the
                    ' same + before & evaluation as in 様式24HF04.
                    sql_u = sql_u & ",H14004 =  " & H14004

                    ' Same rule as for 様式24HF04: each ...I is the sum of its four suffix values.
                    ' Consequently H140I = H133I + H136I + H139I.
                    sql_u = sql_u & ",H112I =  " & H11201 + H11202 + H11203 + H11204
                    ' H115I is the sum of the four H115 products, which also appear inside the
                    ' H096 subtotals of 様式24HF04.
                    sql_u = sql_u & ",H115I =  " & H11501 + H11502 + H11503 + H11504
                    sql_u = sql_u & ",H118I =  " & H11801 + H11802 + H11803 + H11804
                    sql_u = sql_u & ",H131I =  " & H13101 + H13102 + H13103 + H13104
                    sql_u = sql_u & ",H221I =  " & H22101 + H22102 + H22103 + H22104
                    sql_u = sql_u & ",H132I =  " & H13201 + H13202 + H13203 + H13204
                    sql_u = sql_u & ",H152I =  " & H15201 + H15202 + H15203 + H15204
                    ' H133I is the sum of H13301 to H13304.
                    sql_u = sql_u & ",H133I =  " & H13301 + H13302 + H13303 + H13304
                    sql_u = sql_u & ",H134I =  " & H13401 + H13402 + H13403 + H13404
                    sql_u = sql_u & ",H222I =  " & H22201 + H22202 + H22203 + H22204
                    sql_u = sql_u & ",H135I =  " & H13501 + H13502 + H13503 + H13504
                    sql_u = sql_u & ",H155I =  " & H15501 + H15502 + H15503 + H15504
                    sql_u = sql_u & ",H136I =  " & H13601 + H13602 + H13603 + H13604
                    sql_u = sql_u & ",H137I =  " & H13701 + H13702 + H13703 + H13704
                    sql_u = sql_u & ",H223I =  " & H22301 + H22302 + H22303 + H22304
                    sql_u = sql_u & ",H138I =  " & H13801 + H13802 + H13803 + H13804
                    sql_u = sql_u & ",H158I =  " & H15801 + H15802 + H15803 + H15804
                    sql_u = sql_u & ",H139I =  " & H13901 + H13902 + H13903 + H13904
                    ' H140I is the sum of H14001 to H14004. Example: totals of 100, 80, 0 and 20
                    ' give 200.
                    sql_u = sql_u & ",H140I =  " & H14001 + H14002 + H14003 + H14004

                    ' The tb2 PKSEQ comes from the same joined row, so this update writes the
                    ' 様式24HF042 row matching the 様式24HF04 row written above.
                    sql_u += " where PKSEQ = " & DR("tb2_PKSEQ") & ";"
                    ' This is the second write for the insurer. It runs only if the 様式24HF04
                    ' update returned, because an exception there jumps straight to the Catch.
                    db.ExecuteSql(sql_u)

                    '様式2-4－4-03
                    sql_u = "UPDATE 様式24HF043 SET "
                    ' 様式24HF043 receives only products and their ...I sums; no subtotal or total
                    ' is stored in it. Its H172, H175 and H178 values are part of the 様式24HF04
                    ' subtotals, and its H192, H195 and H198 values are part of the 様式24HF042
                    ' subtotals. A change here therefore also shows up in the other two tables.
                    sql_u = sql_u & " H17201 =  " & H17201
                    ' 様式24HF043 gets the H172, H175 and H178 products already counted in the
                    ' 様式24HF04 subtotals.
                    sql_u = sql_u & ",H17202 =  " & H17202
                    sql_u = sql_u & ",H17203 =  " & H17203
                    sql_u = sql_u & ",H17204 =  " & H17204
                    sql_u = sql_u & ",H17501 =  " & H17501
                    sql_u = sql_u & ",H17502 =  " & H17502
                    sql_u = sql_u & ",H17503 =  " & H17503
                    sql_u = sql_u & ",H17504 =  " & H17504
                    sql_u = sql_u & ",H17801 =  " & H17801
                    sql_u = sql_u & ",H17802 =  " & H17802
                    sql_u = sql_u & ",H17803 =  " & H17803
                    sql_u = sql_u & ",H17804 =  " & H17804
                    ' H19201 onward are the products already counted in the 様式24HF042 subtotals.
                    sql_u = sql_u & ",H19201 =  " & H19201
                    sql_u = sql_u & ",H19202 =  " & H19202
                    sql_u = sql_u & ",H19203 =  " & H19203
                    sql_u = sql_u & ",H19204 =  " & H19204
                    sql_u = sql_u & ",H19501 =  " & H19501
                    sql_u = sql_u & ",H19502 =  " & H19502
                    sql_u = sql_u & ",H19503 =  " & H19503
                    sql_u = sql_u & ",H19504 =  " & H19504

                    ' H19801 to H19804 are the last products of the SET list.
                    sql_u = sql_u & ",H19801 =  " & H19801
                    sql_u = sql_u & ",H19802 =  " & H19802
                    sql_u = sql_u & ",H19803 =  " & H19803
                    sql_u = sql_u & ",H19804 =  " & H19804

                    ' Each ...I is the sum of the four values written in the same statement.
                    sql_u = sql_u & ",H172I =  " & H17201 + H17202 + H17203 + H17204
                    ' H175I is the sum of H17501 to H17504.
                    sql_u = sql_u & ",H175I =  " & H17501 + H17502 + H17503 + H17504
                    sql_u = sql_u & ",H178I =  " & H17801 + H17802 + H17803 + H17804
                    sql_u = sql_u & ",H192I =  " & H19201 + H19202 + H19203 + H19204
                    sql_u = sql_u & ",H195I =  " & H19501 + H19502 + H19503 + H19504
                    ' H198I is the sum of H19801 to H19804, the last column of the statement.
                    sql_u = sql_u & ",H198I =  " & H19801 + H19802 + H19803 + H19804

                    ' The tb3 PKSEQ comes from the same joined row, so all three updates for one
                    ' iteration apply to one insurer.
                    sql_u += " where PKSEQ = " & DR("tb3_PKSEQ") & ";"
                    ' This is the last write of the iteration. After it, DR.Read moves to the next
                    ' insurer, or returns False and the loop ends.
                    db.ExecuteSql(sql_u)
                Loop
            End If
            ' This is reached only after every selected row has had all three updates run, or at
            ' once when no row matched.
            Return True
        Catch ex As Exception
            ' The method name is put in front of the message, and the original exception is kept
            ' as InnerException, so the cause stays reachable. Updates already run for earlier
            ' insurers are not reversed here.
            Throw New Exception("基024F4更 " & ex.Message, ex)
        Finally
            ' This runs on the normal return and on the rethrow alike, so the reader is disposed
            ' on every path.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
    End Function
End Class
