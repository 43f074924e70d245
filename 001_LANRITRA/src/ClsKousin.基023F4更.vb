Option Explicit On

Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports CHKIB.Common
Partial Public Class ClsKousin
    Inherits ClsComFunc
    ''' <summary>
    ''' Recomputes the cost figures of the report tables 様式23HF04 and 様式23HF042 for 年度 gﾈﾝﾄﾞ and
    ''' 都道府県番号 gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. gikbn1 = 0 handles only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. gikbn1 = 1 handles
    ''' every insurer of that prefecture whose 保険者マスタ row has SEL = 1. Any other value matches no
    ''' row, so nothing is written and True is still returned. The function returns True or throws;
    ''' it never returns False.
    ''' </summary>
    Public Function 基023F4更(ByVal gikbn1 As Integer) As Boolean

        Dim dRow As OdbcDataReader = Nothing

        Dim blnRtn As Boolean = False
        ' The loop reads only the two PKSEQ values and the three key columns from this result.
        ' Every value written back is taken fresh from 様式23HF01, 様式23HF012, 様式23HF02, 様式23HF03 and
        ' 算定省令, not from the stored figures listed here.
        Dim strsql As String = "select "

        ' Both tables have PKSEQ and the same key names, so each column gets a tb1_ or tb2_ alias.
        ' The reader addresses columns by these aliases, and renaming one breaks the matching
        ' dRow(...) lookup below.
        strsql &= " tb1.PKSEQ as tb1_PKSEQ"
        strsql &= ",tb2.PKSEQ as tb2_PKSEQ"
        strsql &= ",tb1.年度 as tb1_年度"
        strsql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strsql &= ",tb1.保険者番号 as tb1_保険者番号"
        strsql &= ",tb1.H01001 as tb1_H01001"
        strsql &= ",tb1.H01002 as tb1_H01002"
        strsql &= ",tb1.H01003 as tb1_H01003"     '<--No17
        strsql &= ",tb1.H01004 as tb1_H01004"     '<--No17
        strsql &= ",tb1.H09101 as tb1_H09101"
        strsql &= ",tb1.H09102 as tb1_H09102"
        strsql &= ",tb1.H09103 as tb1_H09103"     '<--No17
        strsql &= ",tb1.H09104 as tb1_H09104"     '<--No17
        strsql &= ",tb1.H09201 as tb1_H09201"
        strsql &= ",tb1.H09202 as tb1_H09202"
        strsql &= ",tb1.H09203 as tb1_H09203"     '<--No17
        strsql &= ",tb1.H09204 as tb1_H09204"     '<--No17
        strsql &= ",tb1.H09301 as tb1_H09301"   'No21
        strsql &= ",tb1.H09302 as tb1_H09302"   'No21
        strsql &= ",tb1.H09303 as tb1_H09303"   'No21
        strsql &= ",tb1.H09304 as tb1_H09304"   'No21
        strsql &= ",tb1.H09401 as tb1_H09401"   'No21
        strsql &= ",tb1.H09402 as tb1_H09402"   'No21
        strsql &= ",tb1.H09403 as tb1_H09403"   'No21
        strsql &= ",tb1.H09404 as tb1_H09404"   'No21
        strsql &= ",tb1.H09501 as tb1_H09501"   'No21
        strsql &= ",tb1.H09502 as tb1_H09502"   'No21
        strsql &= ",tb1.H09503 as tb1_H09503"   'No21
        strsql &= ",tb1.H09504 as tb1_H09504"   'No21
        strsql &= ",tb1.H09601 as tb1_H09601"   'No21
        strsql &= ",tb1.H09602 as tb1_H09602"   'No21
        strsql &= ",tb1.H09603 as tb1_H09603"   'No21
        strsql &= ",tb1.H09604 as tb1_H09604"   'No21
        strsql &= ",tb1.H09701 as tb1_H09701"   'No21
        strsql &= ",tb1.H09702 as tb1_H09702"   'No21
        strsql &= ",tb1.H09703 as tb1_H09703"   'No21
        strsql &= ",tb1.H09704 as tb1_H09704"   'No21
        strsql &= ",tb1.H09801 as tb1_H09801"   'No21
        strsql &= ",tb1.H09802 as tb1_H09802"   'No21
        strsql &= ",tb1.H09803 as tb1_H09803"   'No21
        strsql &= ",tb1.H09804 as tb1_H09804"   'No21
        strsql &= ",tb1.H09901 as tb1_H09901"   'No21
        strsql &= ",tb1.H09902 as tb1_H09902"   'No21
        strsql &= ",tb1.H09903 as tb1_H09903"   'No21
        strsql &= ",tb1.H09904 as tb1_H09904"   'No21
        strsql &= ",tb1.H10001 as tb1_H10001"   'No21
        strsql &= ",tb1.H10002 as tb1_H10002"   'No21
        strsql &= ",tb1.H10003 as tb1_H10003"   'No21
        strsql &= ",tb1.H10004 as tb1_H10004"   'No21
        strsql &= ",tb1.H091I as tb1_H091I"     '<--No17
        strsql &= ",tb1.H092I as tb1_H092I"     '<--No17
        strsql &= ",tb1.H093I as tb1_H093I"     '<--No17
        strsql &= ",tb1.H094I as tb1_H094I"     '<--No17
        strsql &= ",tb1.H095I as tb1_H095I"     '<--No17
        strsql &= ",tb1.H096I as tb1_H096I"     '<--No17
        strsql &= ",tb1.H097I as tb1_H097I"     '<--No17
        strsql &= ",tb1.H098I as tb1_H098I"     '<--No17
        strsql &= ",tb1.H099I as tb1_H099I"     '<--No17
        strsql &= ",tb1.H100I as tb1_H100I"     '<--No17
        strsql &= ",tb1.省令8条 as tb1_省令8条"  '<--No24

        strsql &= ",tb2.H13101 as tb2_H13101"
        strsql &= ",tb2.H13102 as tb2_H13102"
        strsql &= ",tb2.H13103 as tb2_H13103"
        strsql &= ",tb2.H13104 as tb2_H13104"
        strsql &= ",tb2.H13201 as tb2_H13201"
        strsql &= ",tb2.H13202 as tb2_H13202"
        strsql &= ",tb2.H13203 as tb2_H13203"
        strsql &= ",tb2.H13204 as tb2_H13204"
        strsql &= ",tb2.H13301 as tb2_H13301"
        strsql &= ",tb2.H13302 as tb2_H13302"
        strsql &= ",tb2.H13303 as tb2_H13303"
        strsql &= ",tb2.H13304 as tb2_H13304"
        strsql &= ",tb2.H13401 as tb2_H13401"   'No21
        strsql &= ",tb2.H13402 as tb2_H13402"   'No21
        strsql &= ",tb2.H13403 as tb2_H13403"   'No21
        strsql &= ",tb2.H13404 as tb2_H13404"   'No21
        strsql &= ",tb2.H13501 as tb2_H13501"   'No21
        strsql &= ",tb2.H13502 as tb2_H13502"   'No21
        strsql &= ",tb2.H13503 as tb2_H13503"   'No21
        strsql &= ",tb2.H13504 as tb2_H13504"   'No21
        strsql &= ",tb2.H13601 as tb2_H13601"   'No21
        strsql &= ",tb2.H13602 as tb2_H13602"   'No21
        strsql &= ",tb2.H13603 as tb2_H13603"   'No21
        strsql &= ",tb2.H13604 as tb2_H13604"   'No21
        strsql &= ",tb2.H13701 as tb2_H13701"   'No21
        strsql &= ",tb2.H13702 as tb2_H13702"   'No21
        strsql &= ",tb2.H13703 as tb2_H13703"   'No21
        strsql &= ",tb2.H13704 as tb2_H13704"   'No21
        strsql &= ",tb2.H13801 as tb2_H13801"   'No21
        strsql &= ",tb2.H13802 as tb2_H13802"   'No21
        strsql &= ",tb2.H13803 as tb2_H13803"   'No21
        strsql &= ",tb2.H13804 as tb2_H13804"   'No21
        strsql &= ",tb2.H13901 as tb2_H13901"   'No21
        strsql &= ",tb2.H13902 as tb2_H13902"   'No21
        strsql &= ",tb2.H13903 as tb2_H13903"   'No21
        strsql &= ",tb2.H13904 as tb2_H13904"   'No21
        strsql &= ",tb2.H14001 as tb2_H14001"   'No21
        strsql &= ",tb2.H14002 as tb2_H14002"   'No21
        strsql &= ",tb2.H14003 as tb2_H14003"   'No21
        strsql &= ",tb2.H14004 as tb2_H14004"   'No21
        strsql &= ",tb2.H131I as tb2_H131I"     '<--No17
        strsql &= ",tb2.H132I as tb2_H132I"     '<--No17
        strsql &= ",tb2.H133I as tb2_H133I"     '<--No17
        strsql &= ",tb2.H134I as tb2_H134I"     '<--No17
        strsql &= ",tb2.H135I as tb2_H135I"     '<--No17
        strsql &= ",tb2.H136I as tb2_H136I"     '<--No17
        strsql &= ",tb2.H137I as tb2_H137I"     '<--No17
        strsql &= ",tb2.H138I as tb2_H138I"     '<--No17
        strsql &= ",tb2.H139I as tb2_H139I"     '<--No17
        strsql &= ",tb2.H140I as tb2_H140I"     '<--No17

        strsql &= " from 様式23HF04 as tb1"
        ' Inner join: an insurer is processed only when 様式23HF04 and 様式23HF042 both hold a row for
        ' the same 年度, 都道府県番号 and 保険者番号. A row that exists in one table alone is left untouched.
        ' If one side holds two rows for a key, the other side's row comes back twice and is
        ' written twice with identical values, because every value depends only on the key.
        strsql &= " inner join 様式23HF042 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' gikbn1 is embedded as a literal, so the branches become "0 = 0" or "1 = 1" and at most
        ' one of them holds. In branch 1 the subquery matches 保険者マスタ on TCD and HCD against 都道府県番号
        ' and 保険者番号. An insurer with no master row, or with SEL other than 1, is skipped.
        strsql &= "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " _
                    & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
                    &   "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
                    &        "  or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        Try
            dRow = db.ExecuteSql2(strsql)
            ' With no matching row the loop is skipped and the function still reports success.
            If dRow.HasRows = True Then
                ' Each row costs 96 Refer2 lookups and 5 Refer lookups, so mode 1 takes time in
                ' proportion to the number of selected insurers.
                While dRow.Read = True
                    ' The keys come from each joined row, not from the globals, so in mode 1 every
                    ' lookup below uses that row's own 保険者番号. The same three values must stay in
                    ' every filter string below, because the source tables are matched on them
                    ' alone.
                    Dim wﾈﾝﾄﾞ As Date = dRow("tb1_年度")
                    Dim wﾄﾄﾞｳﾌｹﾝ As Decimal = dRow("tb1_都道府県番号")
                    Dim wHOKENNO As Decimal = dRow("tb1_保険者番号")

                    ' Each cost figure is a factor from 様式23HF03 times a factor from 様式23HF01 for
                    ' the same key, with the same last two digits (01 to 04) in both column names.
                    ' For example 3,000 × 12 gives 36,000 for H09101. A product beyond the Decimal
                    ' range throws OverflowException, which the Catch below rewraps.
                    Dim w01 As Decimal = Refer2("様式23HF03", "H07801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01701", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09101	0100	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1事業所に割り当てた１人あたり単価
                    Dim w02 As Decimal = Refer2("様式23HF03", "H07802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01702", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09102	0101	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1次判定の平均時間
                    Dim w03 As Decimal = Refer2("様式23HF03", "H07803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01703", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09103	0102	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	2次判定の平均時間
                    Dim w04 As Decimal = Refer2("様式23HF03", "H07804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01704", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09104	0103	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	審査平均件数
                    ' Group ⅱ pairs 様式23HF03 H088xx with 様式23HF01 H013xx. The 様式23HF01 columns do
                    ' not follow the order of the output groups (ⅰ H017, ⅱ H013, ⅲ H018, ⅳ H014, ⅴ
                    ' H019, ⅵ H015). The 様式23HF03 columns alternate between the H078–H080 and
                    ' H088–H090 ranges. Keep each pair exactly as it is when adding or moving a
                    ' column.
                    Dim w05 As Decimal = Refer2("様式23HF03", "H08801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01301", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09201	0200	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1事業所に割り当てた１人あたり単価
                    Dim w06 As Decimal = Refer2("様式23HF03", "H08802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01302", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09202	0201	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1次判定の平均時間
                    Dim w07 As Decimal = Refer2("様式23HF03", "H08803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01303", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09203	0202	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	2次判定の平均時間
                    Dim w08 As Decimal = Refer2("様式23HF03", "H08804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01304", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09204	0203	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	審査平均件数
                    ' Subtotal ⅰ＋ⅱ, column by column: w09 = w01 + w05. With w01 = 36,000 and w05 =
                    ' 4,000, H09301 is 40,000. These lines must stay after the products they add.
                    Dim w09 As Decimal = w01 + w05                                                                                                                 'H09301	0300	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1事業所に割り当てた１人あたり単価
                    Dim w10 As Decimal = w02 + w06                                                                                                                 'H09302	0301	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1次判定の平均時間
                    Dim w11 As Decimal = w03 + w07                                                                                                                 'H09303	0302	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		2次判定の平均時間
                    Dim w12 As Decimal = w04 + w08                                                                                                                 'H09304	0303	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		審査平均件数
                    ' Groups ⅲ and ⅳ use the H079xx and H089xx factors, paired with 様式23HF01
                    ' H018xx and H014xx respectively.
                    Dim w13 As Decimal = Refer2("様式23HF03", "H07901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09401	0400	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1事業所に割り当てた１人あたり単価
                    Dim w14 As Decimal = Refer2("様式23HF03", "H07902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09402	0401	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1次判定の平均時間
                    Dim w15 As Decimal = Refer2("様式23HF03", "H07903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09403	0402	様式第23号の3第4表	料金改定前	規定料金	ⅲ	2次判定の平均時間
                    Dim w16 As Decimal = Refer2("様式23HF03", "H07904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09404	0403	様式第23号の3第4表	料金改定前	規定料金	ⅲ	審査平均件数
                    Dim w17 As Decimal = Refer2("様式23HF03", "H08901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01401", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09501	0500	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1事業所に割り当てた１人あたり単価
                    Dim w18 As Decimal = Refer2("様式23HF03", "H08902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01402", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09502	0501	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1次判定の平均時間
                    Dim w19 As Decimal = Refer2("様式23HF03", "H08903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01403", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09503	0502	様式第23号の3第4表	料金改定前	規定料金	ⅳ	2次判定の平均時間
                    Dim w20 As Decimal = Refer2("様式23HF03", "H08904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01404", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09504	0503	様式第23号の3第4表	料金改定前	規定料金	ⅳ	審査平均件数
                    ' Subtotal ⅲ＋ⅳ follows the same rule as ⅰ＋ⅱ: w21 = w13 + w17, and so on for
                    ' each of the four columns.
                    Dim w21 As Decimal = w13 + w17                                                                                                                 'H09601	0600	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1事業所に割り当てた１人あたり単価
                    Dim w22 As Decimal = w14 + w18                                                                                                                 'H09602	0601	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1次判定の平均時間
                    Dim w23 As Decimal = w15 + w19                                                                                                                 'H09603	0602	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		2次判定の平均時間
                    Dim w24 As Decimal = w16 + w20                                                                                                                 'H09604	0603	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		審査平均件数

                    ' Groups ⅴ and ⅵ use the H080xx and H090xx factors, paired with 様式23HF01
                    ' H019xx and H015xx respectively.
                    Dim w25 As Decimal = Refer2("様式23HF03", "H08001", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09701	0700	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1事業所に割り当てた１人あたり単価
                    Dim w26 As Decimal = Refer2("様式23HF03", "H08002", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09702	0701	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1次判定の平均時間
                    Dim w27 As Decimal = Refer2("様式23HF03", "H08003", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09703	0702	様式第23号の3第4表	料金改定後	規定料金	ⅴ	2次判定の平均時間
                    Dim w28 As Decimal = Refer2("様式23HF03", "H08004", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09704	0703	様式第23号の3第4表	料金改定後	規定料金	ⅴ	審査平均件数
                    Dim w29 As Decimal = Refer2("様式23HF03", "H09001", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01501", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09801	0800	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1事業所に割り当てた１人あたり単価
                    Dim w30 As Decimal = Refer2("様式23HF03", "H09002", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01502", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09802	0801	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1次判定の平均時間
                    Dim w31 As Decimal = Refer2("様式23HF03", "H09003", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01503", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09803	0802	様式第23号の3第4表	料金改定後	規定料金	ⅵ	2次判定の平均時間
                    Dim w32 As Decimal = Refer2("様式23HF03", "H09004", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF01", "H01504", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H09804	0803	様式第23号の3第4表	料金改定後	規定料金	ⅵ	審査平均件数
                    ' Subtotal ⅴ＋ⅵ: w33 = w25 + w29, and so on for each of the four columns.
                    Dim w33 As Decimal = w25 + w29                                                                                                                 'H09901	0900	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1事業所に割り当てた１人あたり単価
                    Dim w34 As Decimal = w26 + w30                                                                                                                 'H09902	0901	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1次判定の平均時間
                    Dim w35 As Decimal = w27 + w31                                                                                                                 'H09903	0902	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		2次判定の平均時間
                    Dim w36 As Decimal = w28 + w32                                                                                                                 'H09904	0903	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		審査平均件数

                    ' The cumulative column adds the three subtotals rather than the six groups,
                    ' which gives the same sum. Example: 40,000 + 25,000 + 10,000 = 75,000 for
                    ' H10001. It must be computed after w09, w21 and w33.
                    Dim w37 As Decimal = w09 + w21 + w33                                                                                                           'H10001	1000	様式第23号の3第4表	改定範囲	規定料金	累計		1事業所に割り当てた１人あたり単価
                    Dim w38 As Decimal = w10 + w22 + w34                                                                                                           'H10002	1001	様式第23号の3第4表	改定範囲	規定料金	累計		1次判定の平均時間
                    Dim w39 As Decimal = w11 + w23 + w35                                                                                                           'H10003	1002	様式第23号の3第4表	改定範囲	規定料金	累計		2次判定の平均時間
                    Dim w40 As Decimal = w12 + w24 + w36                                                                                                           'H10004	1003	様式第23号の3第4表	改定範囲	規定料金	累計		審査平均件数

                    ' 様式23HF042 repeats the whole scheme with the same 様式23HF03 factors, but the
                    ' second factor comes from 様式23HF012 instead of 様式23HF01. w41 reuses H07801,
                    ' so a change to a 様式23HF03 column affects both tables. The 様式23HF012 columns
                    ' follow the same uneven order: H057, H053, H058, H054, H059, H055.
                    Dim w41 As Decimal = Refer2("様式23HF03", "H07801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05701", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13101	0100	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1事業所に割り当てた１人あたり単価
                    Dim w42 As Decimal = Refer2("様式23HF03", "H07802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05702", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13102	0101	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1次判定の平均時間
                    Dim w43 As Decimal = Refer2("様式23HF03", "H07803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05703", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13103	0102	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	2次判定の平均時間
                    Dim w44 As Decimal = Refer2("様式23HF03", "H07804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05704", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13104	0103	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	審査平均件数
                    Dim w45 As Decimal = Refer2("様式23HF03", "H08801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05301", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13201	0200	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1事業所に割り当てた１人あたり単価
                    Dim w46 As Decimal = Refer2("様式23HF03", "H08802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05302", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13202	0201	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1次判定の平均時間
                    Dim w47 As Decimal = Refer2("様式23HF03", "H08803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05303", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13203	0202	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	2次判定の平均時間
                    Dim w48 As Decimal = Refer2("様式23HF03", "H08804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05304", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13204	0203	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	審査平均件数
                    ' The subtotal rules match the first table. w49..w52 add ⅰ and ⅱ, w61..w64 add
                    ' ⅲ and ⅳ, and w73..w76 add ⅴ and ⅵ.
                    Dim w49 As Decimal = w41 + w45                                                                                                                 'H13301	0300	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1事業所に割り当てた１人あたり単価
                    Dim w50 As Decimal = w42 + w46                                                                                                                 'H13302	0301	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1次判定の平均時間
                    Dim w51 As Decimal = w43 + w47                                                                                                                 'H13303	0302	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		2次判定の平均時間
                    Dim w52 As Decimal = w44 + w48                                                                                                                 'H13304	0303	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		審査平均件数
                    Dim w53 As Decimal = Refer2("様式23HF03", "H07901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05801", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13401	0400	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1事業所に割り当てた１人あたり単価
                    Dim w54 As Decimal = Refer2("様式23HF03", "H07902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05802", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13402	0401	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1次判定の平均時間
                    Dim w55 As Decimal = Refer2("様式23HF03", "H07903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05803", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13403	0402	様式第23号の3第4表	料金改定前	規定料金	ⅲ	2次判定の平均時間
                    Dim w56 As Decimal = Refer2("様式23HF03", "H07904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05804", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13404	0403	様式第23号の3第4表	料金改定前	規定料金	ⅲ	審査平均件数
                    Dim w57 As Decimal = Refer2("様式23HF03", "H08901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05401", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13501	0500	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1事業所に割り当てた１人あたり単価
                    Dim w58 As Decimal = Refer2("様式23HF03", "H08902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05402", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13502	0501	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1次判定の平均時間
                    Dim w59 As Decimal = Refer2("様式23HF03", "H08903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05403", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13503	0502	様式第23号の3第4表	料金改定前	規定料金	ⅳ	2次判定の平均時間
                    Dim w60 As Decimal = Refer2("様式23HF03", "H08904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05404", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13504	0503	様式第23号の3第4表	料金改定前	規定料金	ⅳ	審査平均件数
                    Dim w61 As Decimal = w53 + w57                                                                                                                 'H13601	0600	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1事業所に割り当てた１人あたり単価
                    Dim w62 As Decimal = w54 + w58                                                                                                                 'H13602	0601	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1次判定の平均時間
                    Dim w63 As Decimal = w55 + w59                                                                                                                 'H13603	0602	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		2次判定の平均時間
                    Dim w64 As Decimal = w56 + w60                                                                                                                 'H13604	0603	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		審査平均件数

                    Dim w65 As Decimal = Refer2("様式23HF03", "H08001", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05901", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13701	0700	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1事業所に割り当てた１人あたり単価
                    Dim w66 As Decimal = Refer2("様式23HF03", "H08002", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05902", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13702	0701	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1次判定の平均時間
                    Dim w67 As Decimal = Refer2("様式23HF03", "H08003", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05903", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13703	0702	様式第23号の3第4表	料金改定後	規定料金	ⅴ	2次判定の平均時間
                    Dim w68 As Decimal = Refer2("様式23HF03", "H08004", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05904", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13704	0703	様式第23号の3第4表	料金改定後	規定料金	ⅴ	審査平均件数
                    Dim w69 As Decimal = Refer2("様式23HF03", "H09001", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05501", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13801	0800	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1事業所に割り当てた１人あたり単価
                    Dim w70 As Decimal = Refer2("様式23HF03", "H09002", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05502", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13802	0801	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1次判定の平均時間
                    Dim w71 As Decimal = Refer2("様式23HF03", "H09003", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05503", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13803	0802	様式第23号の3第4表	料金改定後	規定料金	ⅵ	2次判定の平均時間
                    Dim w72 As Decimal = Refer2("様式23HF03", "H09004", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") * _
                                            Refer2("様式23HF012", "H05504", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & wHOKENNO, "") 'H13804	0803	様式第23号の3第4表	料金改定後	規定料金	ⅵ	審査平均件数
                    Dim w73 As Decimal = w65 + w69                                                                                                                 'H13901	0900	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1事業所に割り当てた１人あたり単価
                    Dim w74 As Decimal = w66 + w70                                                                                                                 'H13902	0901	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1次判定の平均時間
                    Dim w75 As Decimal = w67 + w71                                                                                                                 'H13903	0902	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		2次判定の平均時間
                    Dim w76 As Decimal = w68 + w72                                                                                                                 'H13904	0903	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		審査平均件数

                    ' w77..w80 add the three subtotals of the second table, the same way w37..w40
                    ' do for the first.
                    Dim w77 As Decimal = w49 + w61 + w73                                                                                                           'H14001	1000	様式第23号の3第4表	改定範囲	規定料金	累計		1事業所に割り当てた１人あたり単価
                    Dim w78 As Decimal = w50 + w62 + w74                                                                                                           'H14002	1001	様式第23号の3第4表	改定範囲	規定料金	累計		1次判定の平均時間
                    Dim w79 As Decimal = w51 + w63 + w75                                                                                                           'H14003	1002	様式第23号の3第4表	改定範囲	規定料金	累計		2次判定の平均時間
                    Dim w80 As Decimal = w52 + w64 + w76                                                                                                           'H14004	1003	様式第23号の3第4表	改定範囲	規定料金	累計		審査平均件数

                    '（様式23HF04）
                    strsql = "UPDATE 様式23HF04 SET "
                    ' H01001 to H01004 are copied unchanged from 様式23HF02 for the same key. They
                    ' are written as quoted text, so whatever Refer returns is stored as is and
                    ' not recomputed.
                    strsql &= " H01001 =  '" & Refer("様式23HF02", "H01001", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & _
                                wHOKENNO, "") & "'"                                                                                                               '            0100	交付金の対象となる推計
                    strsql &= ",H01002 =  '" & Refer("様式23HF02", "H01002", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & _
                                wHOKENNO, "") & "'"                                                                                                               '            0200	交付金の対象外となる推計
                    strsql &= ",H01003 =  '" & Refer("様式23HF02", "H01003", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & _
                                wHOKENNO, "") & "'"
                    strsql &= ",H01004 =  '" & Refer("様式23HF02", "H01004", "年度 = '" & wﾈﾝﾄﾞ & "' And 都道府県番号 = " & wﾄﾄﾞｳﾌｹﾝ & " And 保険者番号 = " & _
                                wHOKENNO, "") & "'"
                    ' The computed figures are concatenated unquoted, as numeric literals. The SET
                    ' list must keep each column paired with the w variable of the same group and
                    ' position.
                    strsql &= ",H09101 =  " & w01                                                                                                                  'H09101	0100	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09102 =  " & w02                                                                                                                  'H09102	0101	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1次判定の平均時間
                    strsql &= ",H09103 =  " & w03                                                                                                                  'H09103	0102	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	2次判定の平均時間
                    strsql &= ",H09104 =  " & w04                                                                                                                  'H09104	0103	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	審査平均件数
                    strsql &= ",H09201 =  " & w05                                                                                                                  'H09201	0200	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09202 =  " & w06                                                                                                                  'H09202	0201	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1次判定の平均時間
                    strsql &= ",H09203 =  " & w07                                                                                                                  'H09203	0202	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	2次判定の平均時間
                    strsql &= ",H09204 =  " & w08                                                                                                                  'H09204	0203	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	審査平均件数
                    strsql &= ",H09301 =  " & w09                                                                                                                  'H09301	0300	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H09302 =  " & w10                                                                                                                  'H09302	0301	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1次判定の平均時間
                    strsql &= ",H09303 =  " & w11                                                                                                                  'H09303	0302	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		2次判定の平均時間
                    strsql &= ",H09304 =  " & w12                                                                                                                  'H09304	0303	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		審査平均件数
                    strsql &= ",H09401 =  " & w13                                                                                                                  'H09401	0400	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09402 =  " & w14                                                                                                                  'H09402	0401	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1次判定の平均時間
                    strsql &= ",H09403 =  " & w15                                                                                                                  'H09403	0402	様式第23号の3第4表	料金改定前	規定料金	ⅲ	2次判定の平均時間
                    strsql &= ",H09404 =  " & w16                                                                                                                  'H09404	0403	様式第23号の3第4表	料金改定前	規定料金	ⅲ	審査平均件数
                    strsql &= ",H09501 =  " & w17                                                                                                                  'H09501	0500	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09502 =  " & w18                                                                                                                  'H09502	0501	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1次判定の平均時間
                    strsql &= ",H09503 =  " & w19                                                                                                                  'H09503	0502	様式第23号の3第4表	料金改定前	規定料金	ⅳ	2次判定の平均時間
                    strsql &= ",H09504 =  " & w20                                                                                                                  'H09504	0503	様式第23号の3第4表	料金改定前	規定料金	ⅳ	審査平均件数
                    strsql &= ",H09601 =  " & w21                                                                                                                  'H09601	0600	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H09602 =  " & w22                                                                                                                  'H09602	0601	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1次判定の平均時間
                    strsql &= ",H09603 =  " & w23                                                                                                                  'H09603	0602	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		2次判定の平均時間
                    strsql &= ",H09604 =  " & w24                                                                                                                  'H09604	0603	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		審査平均件数

                    strsql &= ",H09701 =  " & w25                                                                                                                  'H09701	0700	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09702 =  " & w26                                                                                                                  'H09702	0701	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1次判定の平均時間
                    strsql &= ",H09703 =  " & w27                                                                                                                  'H09703	0702	様式第23号の3第4表	料金改定後	規定料金	ⅴ	2次判定の平均時間
                    strsql &= ",H09704 =  " & w28                                                                                                                  'H09704	0703	様式第23号の3第4表	料金改定後	規定料金	ⅴ	審査平均件数
                    strsql &= ",H09801 =  " & w29                                                                                                                  'H09801	0800	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H09802 =  " & w30                                                                                                                  'H09802	0801	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1次判定の平均時間
                    strsql &= ",H09803 =  " & w31                                                                                                                  'H09803	0802	様式第23号の3第4表	料金改定後	規定料金	ⅵ	2次判定の平均時間
                    strsql &= ",H09804 =  " & w32                                                                                                                  'H09804	0803	様式第23号の3第4表	料金改定後	規定料金	ⅵ	審査平均件数
                    strsql &= ",H09901 =  " & w33                                                                                                                  'H09901	0900	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H09902 =  " & w34                                                                                                                  'H09902	0901	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1次判定の平均時間
                    strsql &= ",H09903 =  " & w35                                                                                                                  'H09903	0902	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		2次判定の平均時間
                    strsql &= ",H09904 =  " & w36                                                                                                                  'H09904	0903	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		審査平均件数

                    strsql &= ",H10001 =  " & w37                                                                                                                  'H10001	1000	様式第23号の3第4表	改定範囲	規定料金	累計		1事業所に割り当てた１人あたり単価
                    strsql &= ",H10002 =  " & w38                                                                                                                  'H10002	1001	様式第23号の3第4表	改定範囲	規定料金	累計		1次判定の平均時間
                    strsql &= ",H10003 =  " & w39                                                                                                                  'H10003	1002	様式第23号の3第4表	改定範囲	規定料金	累計		2次判定の平均時間
                    strsql &= ",H10004 =  " & w40                                                                                                                  'H10004	1003	様式第23号の3第4表	改定範囲	規定料金	累計		審査平均件数
                    'No15--
                    strsql &= ",H091I =  " & (w01 + w02 + w03 + w04)                                                                                               'H091I	0100	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	合計額
                    strsql &= ",H092I =  " & (w05 + w06 + w07 + w08)
                    strsql &= ",H093I =  " & (w09 + w10 + w11 + w12)
                    strsql &= ",H094I =  " & (w13 + w14 + w15 + w16)
                    strsql &= ",H095I =  " & (w17 + w18 + w19 + w20)
                    strsql &= ",H096I =  " & (w21 + w22 + w23 + w24)
                    strsql &= ",H097I =  " & (w25 + w26 + w27 + w28)
                    strsql &= ",H098I =  " & (w29 + w30 + w31 + w32)
                    strsql &= ",H099I =  " & (w33 + w34 + w35 + w36)
                    ' H100I sums the four cumulative columns. It therefore equals H093I + H096I +
                    ' H099I, which is also the total of all six group sums.
                    strsql &= ",H100I =  " & (w37 + w38 + w39 + w40)
                    '--No15
                    strsql &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & wﾈﾝﾄﾞ & "' And TCD = " & wﾄﾄﾞｳﾌｹﾝ & " And HCD = " & _
                                wHOKENNO, "") & "'"   '<--No40　#47

                    ' The row is addressed by its PKSEQ from the join, so the row that supplied
                    ' the keys is the one updated. 省令8条 above comes from 算定省令, whose key columns
                    ' are NENDO, TCD and HCD rather than the names used in the report tables.
                    strsql = strsql & " where PKSEQ = " & dRow("tb1_PKSEQ") & ";"
                    ' The 様式23HF04 update is sent before the 様式23HF042 statement is built. If the
                    ' second statement throws, the first has already been sent for this insurer,
                    ' and earlier insurers in the loop have had both updates sent.
                    db.ExecuteSql(strsql)

                    '（様式23HF042）
                    'No15++
                    strsql = "UPDATE 様式23HF042 SET "
                    ' The column layout is the same as in 様式23HF04, shifted from H091–H100 to
                    ' H131–H140. Each column takes the w41..w80 value at the matching position.
                    strsql &= " H13101 =  " & w41                                                                                                                  'H13101	0100	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13102 =  " & w42                                                                                                                  'H13102	0101	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	1次判定の平均時間
                    strsql &= ",H13103 =  " & w43                                                                                                                  'H13103	0102	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	2次判定の平均時間
                    strsql &= ",H13104 =  " & w44                                                                                                                  'H13104	0103	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ	審査平均件数
                    strsql &= ",H13201 =  " & w45                                                                                                                  'H13201	0200	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13202 =  " & w46                                                                                                                  'H13202	0201	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	1次判定の平均時間
                    strsql &= ",H13203 =  " & w47                                                                                                                  'H13203	0202	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	2次判定の平均時間
                    strsql &= ",H13204 =  " & w48                                                                                                                  'H13204	0203	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅱ	審査平均件数
                    strsql &= ",H13301 =  " & w49                                                                                                                  'H13301	0300	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H13302 =  " & w50                                                                                                                  'H13302	0301	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		1次判定の平均時間
                    strsql &= ",H13303 =  " & w51                                                                                                                  'H13303	0302	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		2次判定の平均時間
                    strsql &= ",H13304 =  " & w52                                                                                                                  'H13304	0303	様式第23号の3第4表	料金改定前	규정료금 개정후	ⅰ＋ⅱの総数		審査平均件数
                    strsql &= ",H13401 =  " & w53                                                                                                                  'H13401	0400	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13402 =  " & w54                                                                                                                  'H13402	0401	様式第23号の3第4表	料金改定前	規定料金	ⅲ	1次判定の平均時間
                    strsql &= ",H13403 =  " & w55                                                                                                                  'H13403	0402	様式第23号の3第4表	料金改定前	規定料金	ⅲ	2次判定の平均時間
                    strsql &= ",H13404 =  " & w56                                                                                                                  'H13404	0403	様式第23号の3第4表	料金改定前	規定料金	ⅲ	審査平均件数
                    strsql &= ",H13501 =  " & w57                                                                                                                  'H13501	0500	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13502 =  " & w58                                                                                                                  'H13502	0501	様式第23号の3第4表	料金改定前	規定料金	ⅳ	1次判定の平均時間
                    strsql &= ",H13503 =  " & w59                                                                                                                  'H13503	0502	様式第23号の3第4表	料金改定前	規定料金	ⅳ	2次判定の平均時間
                    strsql &= ",H13504 =  " & w60                                                                                                                  'H13504	0503	様式第23号の3第4表	料金改定前	規定料金	ⅳ	審査平均件数
                    strsql &= ",H13601 =  " & w61                                                                                                                  'H13601	0600	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H13602 =  " & w62                                                                                                                  'H13602	0601	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		1次判定の平均時間
                    strsql &= ",H13603 =  " & w63                                                                                                                  'H13603	0602	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		2次判定の平均時間
                    strsql &= ",H13604 =  " & w64                                                                                                                  'H13604	0603	様式第23号の3第4表	料金改定前	規定料金	ⅲ＋ⅳの総数		審査平均件数

                    strsql &= ",H13701 =  " & w65                                                                                                                  'H13701	0700	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13702 =  " & w66                                                                                                                  'H13702	0701	様式第23号の3第4表	料金改定後	規定料金	ⅴ	1次判定の平均時間
                    strsql &= ",H13703 =  " & w67                                                                                                                  'H13703	0702	様式第23号の3第4表	料金改定後	規定料金	ⅴ	2次判定の平均時間
                    strsql &= ",H13704 =  " & w68                                                                                                                  'H13704	0703	様式第23号の3第4表	料金改定後	規定料金	ⅴ	審査平均件数
                    strsql &= ",H13801 =  " & w69                                                                                                                  'H13801	0800	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1事業所に割り当てた１人あたり単価
                    strsql &= ",H13802 =  " & w70                                                                                                                  'H13802	0801	様式第23号の3第4表	料金改定後	規定料金	ⅵ	1次判定の平均時間
                    strsql &= ",H13803 =  " & w71                                                                                                                  'H13803	0802	様式第23号の3第4表	料金改定後	規定料金	ⅵ	2次判定の平均時間
                    strsql &= ",H13804 =  " & w72                                                                                                                  'H13804	0803	様式第23号の3第4表	料金改定後	規定料金	ⅵ	審査平均件数
                    strsql &= ",H13901 =  " & w73                                                                                                                  'H13901	0900	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1事業所に割り当てた１人あたり単価
                    strsql &= ",H13902 =  " & w74                                                                                                                  'H13902	0901	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		1次判定の平均時間
                    strsql &= ",H13903 =  " & w75                                                                                                                  'H13903	0902	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		2次判定の平均時間
                    strsql &= ",H13904 =  " & w76                                                                                                                  'H13904	0903	様式第23号の3第4表	料金改定後	規定料金	ⅴ＋ⅵの総数		審査平均件数

                    strsql &= ",H14001 =  " & w77                                                                                                                  'H14001	1000	様式第23号の3第4表	改定範囲	規定料金	累計		1事業所に割り当てた１人あたり単価
                    strsql &= ",H14002 =  " & w78                                                                                                                  'H14002	1001	様式第23号の3第4表	改定範囲	規定料金	累計		1次判定の平均時間
                    strsql &= ",H14003 =  " & w79                                                                                                                  'H14003	1002	様式第23号の3第4表	改定範囲	規定料金	累計		2次判定の平均時間
                    strsql &= ",H14004 =  " & w80                                                                                                                  'H14004	1003	様式第23号の3第4表	改定範囲	規定料金	累計		審査平均件数
                    'No15--
                    strsql &= ",H131I =  " & (w41 + w42 + w43 + w44)                                                                                               'H131I		様式第23号の3第4表	改定範囲	規定料金	累計		1次判定の平均時間
                    ' The row sums follow the same rule as in 様式23HF04, so H133I = H131I + H132I,
                    ' H136I = H134I + H135I, and H139I = H137I + H138I.
                    strsql &= ",H132I =  " & (w45 + w46 + w47 + w48)
                    strsql &= ",H133I =  " & (w49 + w50 + w51 + w52)
                    strsql &= ",H134I =  " & (w53 + w54 + w55 + w56)
                    strsql &= ",H135I =  " & (w57 + w58 + w59 + w60)
                    strsql &= ",H136I =  " & (w61 + w62 + w63 + w64)
                    strsql &= ",H137I =  " & (w65 + w66 + w67 + w68)
                    strsql &= ",H138I =  " & (w69 + w70 + w71 + w72)
                    strsql &= ",H139I =  " & (w73 + w74 + w75 + w76)
                    ' H140I equals H133I + H136I + H139I, the total of all six group sums of the
                    ' second table.
                    strsql &= ",H140I =  " & (w77 + w78 + w79 + w80)
                    '--No15
                    strsql = strsql & " where PKSEQ = " & dRow("tb2_PKSEQ") & ";"
                    ' The update is addressed by tb2_PKSEQ, which is the 様式23HF042 row of the same
                    ' join record.
                    db.ExecuteSql(strsql)
                End While
            End If
            ' This line is also reached when no row matched.
            blnRtn = True
        Catch ex As Exception
            ' The message is prefixed with the function name, and the original exception is kept
            ' as the inner exception so the caller can still see the underlying error.
            Throw New Exception("基023F4更 " & ex.Message, ex)
        Finally
            ' dRow stays Nothing when ExecuteSql2 throws, which is why it is checked before
            ' disposing.
            If dRow IsNot Nothing Then
                dRow.Dispose()
            End If
        End Try
        ' Only True can be returned here, because any failure leaves through the Throw above.
        Return blnRtn
    End Function
End Class
