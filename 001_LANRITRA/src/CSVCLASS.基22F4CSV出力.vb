Imports System.IO
Imports System.Data.Odbc

Partial Public Class CSVCLASS

    ''' <summary>
    ''' This writes one CSV line per matching insurer for year pﾈﾝﾄﾞ and prefecture pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
    ''' to pPATH. The count of lines written is added to CHKCNT, and the file is removed when that
    ''' count is zero.
    ''' </summary>
    Public Function 基22F4CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' The reader is declared at method scope, outside the Try, so that Finally can reach it.
        ' It is the only database object this method releases, and nothing here opens or closes a
        ' connection.
        Dim DR1 As OdbcDataReader = Nothing

        ' The query text is built in full before the output file is created. Each alias in the
        ' select list must match a name that the loop passes to DR1.Item. If the reader does not
        ' return that name, the Item call throws and the whole export aborts through the Catch.
        Dim strSQL As String = ""
        ' The same buffer holds the header line first and then each data line in turn. It is
        ' cleared before each use, so nothing from one line carries into the next.
        Dim strWRK As String = ""


        ' The flag is False before the writer exists and False again after the normal Close at the
        ' end of the Try. It is True only in the span where an exception would otherwise leave the
        ' file open.
        Dim bolFILEOPEN As Boolean = False

        ' Every column gets a tbN_ alias because the three tables share column names such as 年度.
        ' The loop reads by alias, so the select order is free, but the header order and the data
        ' line order must stay matched.
        strSQL = "select "
        ' The three key columns come only from tb1. The join conditions force tb2 and tb3 to hold
        ' the same values, so one read is enough, and the loop formats these three instead of
        ' writing them raw.
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Each of the four numbered blocks has 33 columns: an H010 column, then 32 more, with tb1,
        ' tb2 and tb3 columns interleaved. The block ending 01 runs to H14001 below. The blocks
        ' ending 02, 03 and 04 repeat the same sequence, with only the last two digits changed.
        strSQL = strSQL & ",tb1.H01001 As tb1_H01001"
        strSQL = strSQL & ",tb1.H09101 As tb1_H09101"
        strSQL = strSQL & ",tb1.H09201 As tb1_H09201"
        ' tb2 and tb3 columns sit inside the tb1 sequence, not after it, and the header and the
        ' data loop follow the same interleaving. Moving a column here means moving its header
        ' label and its data field to the same position.
        strSQL = strSQL & ",tb2.H11201 As tb2_H11201"
        strSQL = strSQL & ",tb3.H17201 As tb3_H17201"
        strSQL = strSQL & ",tb1.H09301 As tb1_H09301"
        strSQL = strSQL & ",tb1.H09401 As tb1_H09401"
        strSQL = strSQL & ",tb1.H09501 As tb1_H09501"
        strSQL = strSQL & ",tb2.H11501 As tb2_H11501"
        strSQL = strSQL & ",tb3.H17501 As tb3_H17501"
        strSQL = strSQL & ",tb1.H09601 As tb1_H09601"
        strSQL = strSQL & ",tb1.H09701 As tb1_H09701"
        strSQL = strSQL & ",tb1.H09801 As tb1_H09801"
        strSQL = strSQL & ",tb2.H11801 As tb2_H11801"
        strSQL = strSQL & ",tb3.H17801 As tb3_H17801"
        strSQL = strSQL & ",tb1.H09901 As tb1_H09901"
        strSQL = strSQL & ",tb1.H10001 As tb1_H10001"
        strSQL = strSQL & ",tb2.H13101 As tb2_H13101"
        strSQL = strSQL & ",tb2.H13201 As tb2_H13201"
        strSQL = strSQL & ",tb2.H15201 As tb2_H15201"
        strSQL = strSQL & ",tb3.H19201 As tb3_H19201"
        strSQL = strSQL & ",tb2.H13301 As tb2_H13301"
        strSQL = strSQL & ",tb2.H13401 As tb2_H13401"
        strSQL = strSQL & ",tb2.H13501 As tb2_H13501"
        strSQL = strSQL & ",tb2.H15501 As tb2_H15501"
        strSQL = strSQL & ",tb3.H19501 As tb3_H19501"
        strSQL = strSQL & ",tb2.H13601 As tb2_H13601"
        strSQL = strSQL & ",tb2.H13701 As tb2_H13701"
        strSQL = strSQL & ",tb2.H13801 As tb2_H13801"
        strSQL = strSQL & ",tb2.H15801 As tb2_H15801"
        strSQL = strSQL & ",tb3.H19801 As tb3_H19801"
        strSQL = strSQL & ",tb2.H13901 As tb2_H13901"
        strSQL = strSQL & ",tb2.H14001 As tb2_H14001"
        ' The second block uses suffix 02. Its columns are written under the header labels with an
        ' A suffix, so tb1_H09102 lands under #091A.
        strSQL = strSQL & ",tb1.H01002 As tb1_H01002"
        strSQL = strSQL & ",tb1.H09102 As tb1_H09102"
        strSQL = strSQL & ",tb1.H09202 As tb1_H09202"
        strSQL = strSQL & ",tb2.H11202 As tb2_H11202"
        strSQL = strSQL & ",tb3.H17202 As tb3_H17202"
        strSQL = strSQL & ",tb1.H09302 As tb1_H09302"
        strSQL = strSQL & ",tb1.H09402 As tb1_H09402"
        strSQL = strSQL & ",tb1.H09502 As tb1_H09502"
        strSQL = strSQL & ",tb2.H11502 As tb2_H11502"
        strSQL = strSQL & ",tb3.H17502 As tb3_H17502"
        strSQL = strSQL & ",tb1.H09602 As tb1_H09602"
        strSQL = strSQL & ",tb1.H09702 As tb1_H09702"
        strSQL = strSQL & ",tb1.H09802 As tb1_H09802"
        strSQL = strSQL & ",tb2.H11802 As tb2_H11802"
        strSQL = strSQL & ",tb3.H17802 As tb3_H17802"
        strSQL = strSQL & ",tb1.H09902 As tb1_H09902"
        strSQL = strSQL & ",tb1.H10002 As tb1_H10002"
        strSQL = strSQL & ",tb2.H13102 As tb2_H13102"
        strSQL = strSQL & ",tb2.H13202 As tb2_H13202"
        strSQL = strSQL & ",tb2.H15202 As tb2_H15202"
        strSQL = strSQL & ",tb3.H19202 As tb3_H19202"
        strSQL = strSQL & ",tb2.H13302 As tb2_H13302"
        strSQL = strSQL & ",tb2.H13402 As tb2_H13402"
        strSQL = strSQL & ",tb2.H13502 As tb2_H13502"
        strSQL = strSQL & ",tb2.H15502 As tb2_H15502"
        strSQL = strSQL & ",tb3.H19502 As tb3_H19502"
        strSQL = strSQL & ",tb2.H13602 As tb2_H13602"
        strSQL = strSQL & ",tb2.H13702 As tb2_H13702"
        strSQL = strSQL & ",tb2.H13802 As tb2_H13802"
        strSQL = strSQL & ",tb2.H15802 As tb2_H15802"
        strSQL = strSQL & ",tb3.H19802 As tb3_H19802"
        strSQL = strSQL & ",tb2.H13902 As tb2_H13902"
        strSQL = strSQL & ",tb2.H14002 As tb2_H14002"
        ' The third block uses suffix 03 and is written under the labels with a B suffix, so
        ' tb2_H11203 lands under #112B.
        strSQL = strSQL & ",tb1.H01003 As tb1_H01003"
        strSQL = strSQL & ",tb1.H09103 As tb1_H09103"
        strSQL = strSQL & ",tb1.H09203 As tb1_H09203"
        strSQL = strSQL & ",tb2.H11203 As tb2_H11203"
        strSQL = strSQL & ",tb3.H17203 As tb3_H17203"
        strSQL = strSQL & ",tb1.H09303 As tb1_H09303"
        strSQL = strSQL & ",tb1.H09403 As tb1_H09403"
        strSQL = strSQL & ",tb1.H09503 As tb1_H09503"
        strSQL = strSQL & ",tb2.H11503 As tb2_H11503"
        strSQL = strSQL & ",tb3.H17503 As tb3_H17503"
        strSQL = strSQL & ",tb1.H09603 As tb1_H09603"
        strSQL = strSQL & ",tb1.H09703 As tb1_H09703"
        strSQL = strSQL & ",tb1.H09803 As tb1_H09803"
        strSQL = strSQL & ",tb2.H11803 As tb2_H11803"
        strSQL = strSQL & ",tb3.H17803 As tb3_H17803"
        strSQL = strSQL & ",tb1.H09903 As tb1_H09903"
        strSQL = strSQL & ",tb1.H10003 As tb1_H10003"
        strSQL = strSQL & ",tb2.H13103 As tb2_H13103"
        strSQL = strSQL & ",tb2.H13203 As tb2_H13203"
        strSQL = strSQL & ",tb2.H15203 As tb2_H15203"
        strSQL = strSQL & ",tb3.H19203 As tb3_H19203"
        strSQL = strSQL & ",tb2.H13303 As tb2_H13303"
        strSQL = strSQL & ",tb2.H13403 As tb2_H13403"
        strSQL = strSQL & ",tb2.H13503 As tb2_H13503"
        strSQL = strSQL & ",tb2.H15503 As tb2_H15503"
        strSQL = strSQL & ",tb3.H19503 As tb3_H19503"
        strSQL = strSQL & ",tb2.H13603 As tb2_H13603"
        strSQL = strSQL & ",tb2.H13703 As tb2_H13703"
        strSQL = strSQL & ",tb2.H13803 As tb2_H13803"
        strSQL = strSQL & ",tb2.H15803 As tb2_H15803"
        strSQL = strSQL & ",tb3.H19803 As tb3_H19803"
        strSQL = strSQL & ",tb2.H13903 As tb2_H13903"
        strSQL = strSQL & ",tb2.H14003 As tb2_H14003"
        ' The fourth block uses suffix 04 and is written under the labels with a C suffix, so
        ' tb3_H19204 lands under #192C.
        strSQL = strSQL & ",tb1.H01004 As tb1_H01004"
        strSQL = strSQL & ",tb1.H09104 As tb1_H09104"
        strSQL = strSQL & ",tb1.H09204 As tb1_H09204"
        strSQL = strSQL & ",tb2.H11204 As tb2_H11204"
        strSQL = strSQL & ",tb3.H17204 As tb3_H17204"
        strSQL = strSQL & ",tb1.H09304 As tb1_H09304"
        strSQL = strSQL & ",tb1.H09404 As tb1_H09404"
        strSQL = strSQL & ",tb1.H09504 As tb1_H09504"
        strSQL = strSQL & ",tb2.H11504 As tb2_H11504"
        strSQL = strSQL & ",tb3.H17504 As tb3_H17504"
        strSQL = strSQL & ",tb1.H09604 As tb1_H09604"
        strSQL = strSQL & ",tb1.H09704 As tb1_H09704"
        strSQL = strSQL & ",tb1.H09804 As tb1_H09804"
        strSQL = strSQL & ",tb2.H11804 As tb2_H11804"
        strSQL = strSQL & ",tb3.H17804 As tb3_H17804"
        strSQL = strSQL & ",tb1.H09904 As tb1_H09904"
        strSQL = strSQL & ",tb1.H10004 As tb1_H10004"
        strSQL = strSQL & ",tb2.H13104 As tb2_H13104"
        strSQL = strSQL & ",tb2.H13204 As tb2_H13204"
        strSQL = strSQL & ",tb2.H15204 As tb2_H15204"
        strSQL = strSQL & ",tb3.H19204 As tb3_H19204"
        strSQL = strSQL & ",tb2.H13304 As tb2_H13304"
        strSQL = strSQL & ",tb2.H13404 As tb2_H13404"
        strSQL = strSQL & ",tb2.H13504 As tb2_H13504"
        strSQL = strSQL & ",tb2.H15504 As tb2_H15504"
        strSQL = strSQL & ",tb3.H19504 As tb3_H19504"
        strSQL = strSQL & ",tb2.H13604 As tb2_H13604"
        strSQL = strSQL & ",tb2.H13704 As tb2_H13704"
        strSQL = strSQL & ",tb2.H13804 As tb2_H13804"
        strSQL = strSQL & ",tb2.H15804 As tb2_H15804"
        strSQL = strSQL & ",tb3.H19804 As tb3_H19804"
        strSQL = strSQL & ",tb2.H13904 As tb2_H13904"
        strSQL = strSQL & ",tb2.H14004 As tb2_H14004"
        strSQL = strSQL & ",tb1.H091I As tb1_H091I"
        strSQL = strSQL & ",tb1.H092I As tb1_H092I"
        strSQL = strSQL & ",tb2.H112I As tb2_H112I"
        strSQL = strSQL & ",tb3.H172I As tb3_H172I"
        strSQL = strSQL & ",tb1.H093I As tb1_H093I"
        strSQL = strSQL & ",tb1.H094I As tb1_H094I"
        strSQL = strSQL & ",tb1.H095I As tb1_H095I"
        strSQL = strSQL & ",tb2.H115I As tb2_H115I"
        strSQL = strSQL & ",tb3.H175I As tb3_H175I"
        strSQL = strSQL & ",tb1.H096I As tb1_H096I"
        strSQL = strSQL & ",tb1.H097I As tb1_H097I"
        strSQL = strSQL & ",tb1.H098I As tb1_H098I"
        strSQL = strSQL & ",tb2.H118I As tb2_H118I"
        strSQL = strSQL & ",tb3.H178I As tb3_H178I"
        strSQL = strSQL & ",tb1.H099I As tb1_H099I"
        strSQL = strSQL & ",tb1.H100I As tb1_H100I"
        strSQL = strSQL & ",tb2.H131I As tb2_H131I"
        strSQL = strSQL & ",tb2.H132I As tb2_H132I"
        strSQL = strSQL & ",tb2.H152I As tb2_H152I"
        strSQL = strSQL & ",tb3.H192I As tb3_H192I"
        strSQL = strSQL & ",tb2.H133I As tb2_H133I"
        strSQL = strSQL & ",tb2.H134I As tb2_H134I"
        strSQL = strSQL & ",tb2.H135I As tb2_H135I"
        strSQL = strSQL & ",tb2.H155I As tb2_H155I"
        strSQL = strSQL & ",tb3.H195I As tb3_H195I"
        strSQL = strSQL & ",tb2.H136I As tb2_H136I"
        strSQL = strSQL & ",tb2.H137I As tb2_H137I"
        strSQL = strSQL & ",tb2.H138I As tb2_H138I"
        strSQL = strSQL & ",tb2.H158I As tb2_H158I"
        strSQL = strSQL & ",tb3.H198I As tb3_H198I"
        strSQL = strSQL & ",tb2.H139I As tb2_H139I"
        strSQL = strSQL & ",tb2.H140I As tb2_H140I"
        ' tb1 is the driving table: the where clause, the ordering and the 保険者マスタ subquery all
        ' refer to tb1 columns only.
        strSQL = strSQL & " from 様式22HF4 As tb1 "
        ' These are inner joins, so an insurer is exported only when all three tables hold a row
        ' for the same year, prefecture and insurer.
        strSQL = strSQL & " inner join 様式22HF42 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' Both joins match on the full three-column key. If a key appeared twice in tb2 or tb3,
        ' the output would get one line for each combination of matching rows.
        strSQL = strSQL & " inner join 様式22HF43 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"
        ' Apostrophes in the year are doubled so the value stays a single SQL string literal.
        strSQL = strSQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val keeps only the numeric prefix: "13" gives 13, "13x" gives 13 and "x" gives 0. The
        ' insurer number below is read the same way.
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL as a literal, so the database sees 0=0 or 1=1 and only one
        ' branch can hold. 0 selects the single insurer given by pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1 selects every
        ' insurer whose SEL in 保険者マスタ is 1. Any other value matches no rows, so the file ends up
        ' deleted.
        strSQL = strSQL & "   and   ((" & g選択 & "=0"
        ' In mode 1 this branch is still built, but its leading 1=0 makes it false, so
        ' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ has no effect there. For example, g選択=1 with pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ of "5" adds (1=0
        ' and tb1.保険者番号=5), and the or-branch alone decides.
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        ' An insurer with no master row for its TCD and HCD yields NULL here and is left out in
        ' mode 1.
        strSQL = strSQL & "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' Sorting by the key columns keeps lines grouped by year and prefecture, in insurer number
        ' order.
        strSQL = strSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基22F4CSV出力 = False

        ' Code page 932 is the Windows Japanese (Shift_JIS) encoding, and False overwrites an
        ' existing file. The writer is created outside the Try. If this constructor throws,
        ' Finally does not run and the exception reaches the caller without the method-name
        ' prefix.
        Dim objFile As New System.IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))
        ' This flag tracks whether Finally still has to close the writer.
        bolFILEOPEN = True

        ' Everything from the header write to the normal Close sits in this Try. A failure at any
        ' of those steps therefore reaches the Catch and Finally below while the file is already
        ' open.
        Try

            strWRK = ""
            ' Each doubled quote pair in the literal writes one quote character, so every header
            ' label reaches the file wrapped in double quotes.
            strWRK = strWRK & """年度"""
            ' Under this label, the data line writes the prefecture number unquoted and padded to
            ' two digits, while the label itself stays quoted.
            strWRK = strWRK & ",""都道府県番号"""
            ' These two labels head the insurer number and the insurer name taken from 保険者マスタ.
            strWRK = strWRK & ",""市町村番号"""
            strWRK = strWRK & ",""市町村名"""

            ' Each label repeats digits two to four of the column written below it: #091 heads
            ' H09101, #112 heads H11201 and #172 heads H17201. The first label, #090, does not
            ' follow this rule and heads the text column H01001.
            strWRK = strWRK & ",""#090"""
            strWRK = strWRK & ",""#091"""
            strWRK = strWRK & ",""#092"""
            strWRK = strWRK & ",""#112"""
            strWRK = strWRK & ",""#172"""
            strWRK = strWRK & ",""#093"""
            strWRK = strWRK & ",""#094"""
            strWRK = strWRK & ",""#095"""
            strWRK = strWRK & ",""#115"""
            strWRK = strWRK & ",""#175"""
            strWRK = strWRK & ",""#096"""
            strWRK = strWRK & ",""#097"""
            strWRK = strWRK & ",""#098"""
            strWRK = strWRK & ",""#118"""
            strWRK = strWRK & ",""#178"""
            ' By the same digit rule, #099 heads H09901 and #100 heads H10001. The run continues
            ' through #131 over H13101 up to #140 over H14001.
            strWRK = strWRK & ",""#099"""
            strWRK = strWRK & ",""#100"""
            strWRK = strWRK & ",""#131"""
            strWRK = strWRK & ",""#132"""
            strWRK = strWRK & ",""#152"""
            strWRK = strWRK & ",""#192"""
            strWRK = strWRK & ",""#133"""
            strWRK = strWRK & ",""#134"""
            strWRK = strWRK & ",""#135"""
            strWRK = strWRK & ",""#155"""
            strWRK = strWRK & ",""#195"""
            strWRK = strWRK & ",""#136"""
            strWRK = strWRK & ",""#137"""
            strWRK = strWRK & ",""#138"""
            strWRK = strWRK & ",""#158"""
            strWRK = strWRK & ",""#198"""
            strWRK = strWRK & ",""#139"""
            strWRK = strWRK & ",""#140"""

            ' The A labels head the suffix 02 columns in the same order, starting with #090A over
            ' the text column H01002.
            strWRK = strWRK & ",""#090A"""
            strWRK = strWRK & ",""#091A"""
            strWRK = strWRK & ",""#092A"""
            strWRK = strWRK & ",""#112A"""
            strWRK = strWRK & ",""#172A"""
            strWRK = strWRK & ",""#093A"""
            strWRK = strWRK & ",""#094A"""
            strWRK = strWRK & ",""#095A"""
            strWRK = strWRK & ",""#115A"""
            strWRK = strWRK & ",""#175A"""
            strWRK = strWRK & ",""#096A"""
            strWRK = strWRK & ",""#097A"""
            strWRK = strWRK & ",""#098A"""
            strWRK = strWRK & ",""#118A"""
            strWRK = strWRK & ",""#178A"""
            strWRK = strWRK & ",""#099A"""
            strWRK = strWRK & ",""#100A"""
            strWRK = strWRK & ",""#131A"""
            strWRK = strWRK & ",""#132A"""
            strWRK = strWRK & ",""#152A"""
            strWRK = strWRK & ",""#192A"""
            strWRK = strWRK & ",""#133A"""
            strWRK = strWRK & ",""#134A"""
            strWRK = strWRK & ",""#135A"""
            strWRK = strWRK & ",""#155A"""
            strWRK = strWRK & ",""#195A"""
            strWRK = strWRK & ",""#136A"""
            strWRK = strWRK & ",""#137A"""
            strWRK = strWRK & ",""#138A"""
            strWRK = strWRK & ",""#158A"""
            strWRK = strWRK & ",""#198A"""
            strWRK = strWRK & ",""#139A"""
            strWRK = strWRK & ",""#140A"""

            ' The B labels head the suffix 03 columns, starting with #090B over the text column
            ' H01003.
            strWRK = strWRK & ",""#090B"""
            strWRK = strWRK & ",""#091B"""
            strWRK = strWRK & ",""#092B"""
            strWRK = strWRK & ",""#112B"""
            strWRK = strWRK & ",""#172B"""
            strWRK = strWRK & ",""#093B"""
            strWRK = strWRK & ",""#094B"""
            strWRK = strWRK & ",""#095B"""
            strWRK = strWRK & ",""#115B"""
            strWRK = strWRK & ",""#175B"""
            strWRK = strWRK & ",""#096B"""
            strWRK = strWRK & ",""#097B"""
            strWRK = strWRK & ",""#098B"""
            strWRK = strWRK & ",""#118B"""
            strWRK = strWRK & ",""#178B"""
            strWRK = strWRK & ",""#099B"""
            strWRK = strWRK & ",""#100B"""
            strWRK = strWRK & ",""#131B"""
            strWRK = strWRK & ",""#132B"""
            strWRK = strWRK & ",""#152B"""
            strWRK = strWRK & ",""#192B"""
            strWRK = strWRK & ",""#133B"""
            strWRK = strWRK & ",""#134B"""
            strWRK = strWRK & ",""#135B"""
            strWRK = strWRK & ",""#155B"""
            strWRK = strWRK & ",""#195B"""
            strWRK = strWRK & ",""#136B"""
            strWRK = strWRK & ",""#137B"""
            strWRK = strWRK & ",""#138B"""
            strWRK = strWRK & ",""#158B"""
            strWRK = strWRK & ",""#198B"""
            strWRK = strWRK & ",""#139B"""
            strWRK = strWRK & ",""#140B"""

            ' The C labels head the suffix 04 columns, starting with #090C over the text column
            ' H01004.
            strWRK = strWRK & ",""#090C"""
            strWRK = strWRK & ",""#091C"""
            strWRK = strWRK & ",""#092C"""
            strWRK = strWRK & ",""#112C"""
            strWRK = strWRK & ",""#172C"""
            strWRK = strWRK & ",""#093C"""
            strWRK = strWRK & ",""#094C"""
            strWRK = strWRK & ",""#095C"""
            strWRK = strWRK & ",""#115C"""
            strWRK = strWRK & ",""#175C"""
            strWRK = strWRK & ",""#096C"""
            strWRK = strWRK & ",""#097C"""
            strWRK = strWRK & ",""#098C"""
            strWRK = strWRK & ",""#118C"""
            strWRK = strWRK & ",""#178C"""
            strWRK = strWRK & ",""#099C"""
            strWRK = strWRK & ",""#100C"""
            strWRK = strWRK & ",""#131C"""
            strWRK = strWRK & ",""#132C"""
            strWRK = strWRK & ",""#152C"""
            strWRK = strWRK & ",""#192C"""
            strWRK = strWRK & ",""#133C"""
            strWRK = strWRK & ",""#134C"""
            strWRK = strWRK & ",""#135C"""
            strWRK = strWRK & ",""#155C"""
            strWRK = strWRK & ",""#195C"""
            strWRK = strWRK & ",""#136C"""
            strWRK = strWRK & ",""#137C"""
            strWRK = strWRK & ",""#138C"""
            strWRK = strWRK & ",""#158C"""
            strWRK = strWRK & ",""#198C"""
            strWRK = strWRK & ",""#139C"""
            strWRK = strWRK & ",""#140C"""

            strWRK = strWRK & ",""#091I"""
            strWRK = strWRK & ",""#092I"""
            strWRK = strWRK & ",""#112I"""
            strWRK = strWRK & ",""#172I"""
            strWRK = strWRK & ",""#093I"""
            strWRK = strWRK & ",""#094I"""
            strWRK = strWRK & ",""#095I"""
            strWRK = strWRK & ",""#115I"""
            strWRK = strWRK & ",""#175I"""
            strWRK = strWRK & ",""#096I"""
            strWRK = strWRK & ",""#097I"""
            strWRK = strWRK & ",""#098I"""
            strWRK = strWRK & ",""#118I"""
            strWRK = strWRK & ",""#178I"""
            strWRK = strWRK & ",""#099I"""
            strWRK = strWRK & ",""#100I"""
            strWRK = strWRK & ",""#131I"""
            strWRK = strWRK & ",""#132I"""
            strWRK = strWRK & ",""#152I"""
            strWRK = strWRK & ",""#192I"""
            strWRK = strWRK & ",""#133I"""
            strWRK = strWRK & ",""#134I"""
            strWRK = strWRK & ",""#135I"""
            strWRK = strWRK & ",""#155I"""
            strWRK = strWRK & ",""#195I"""
            strWRK = strWRK & ",""#136I"""
            strWRK = strWRK & ",""#137I"""
            strWRK = strWRK & ",""#138I"""
            strWRK = strWRK & ",""#158I"""
            strWRK = strWRK & ",""#198I"""
            strWRK = strWRK & ",""#139I"""
            strWRK = strWRK & ",""#140I"""

            ' WriteLine ends the header with the writer's line ending, which defaults to
            ' Environment.NewLine. The data lines below end the same way.
            objFile.WriteLine(strWRK)

            ' OUTCNT is reset before the query runs. If ExecuteSql2 throws, OUTCNT is then 0 and
            ' Finally removes the header-only file, rather than acting on a count left over from
            ' an earlier call.
            OUTCNT = 0
            ' DBC is not declared in this method. The reader it returns is read forward-only by
            ' the loop below and disposed in Finally.
            DR1 = DBC.ExecuteSql2(strSQL)

            ' When there are no rows, the loop is skipped, OUTCNT stays 0 and Finally deletes the
            ' header-only file. This is the path taken when g選択 is neither 0 nor 1, or when no
            ' insurer passes the joins and filters.
            If DR1.HasRows Then
                ' Read moves forward one row per pass and returns False after the last row. Rows
                ' arrive in the ORDER BY sequence, so the file needs no sorting afterwards.
                Do While DR1.Read
                    ' The year column has to convert to Date. A value that cannot converts throws
                    ' here and aborts the export through the Catch.
                    Dim wDATE As Date = DR1.Item("tb1_年度")

                    ' Each line starts empty and gains fields in header order. The year,
                    ' prefecture, insurer number and name come first, followed by the 164 fields
                    ' taken from the three tables.
                    strWRK = ""
                    ' GetWareki2 formats the year with "ggJJ年度", and the result is quoted as text.
                    strWRK = strWRK & """" & GetWareki2(DR1.Item("tb1_年度"), "ggJJ年度") & """"
                    ' The value is zero-padded to two digits: 1 becomes "01". Values of 100 or
                    ' more keep all their digits.
                    strWRK = strWRK & "," & Val(DR1.Item("tb1_都道府県番号")).ToString("00")
                    ' The value is padded to three digits: 7 becomes "007".
                    strWRK = strWRK & "," & Val(DR1.Item("tb1_保険者番号")).ToString("000")
                    ' HNM is looked up by TCD and HCD using the raw column values, the same key
                    ' pair the query's subquery uses.
                    strWRK = strWRK & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & DR1.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & DR1.Item("tb1_保険者番号")) & """"
                    ' The null test must come first, because AndAlso then skips Length on DBNull.
                    ' Item returns Object, so Length is bound at run time. A null or empty value
                    ' writes an empty field with no quotes; any other value is written as quoted
                    ' text.
                    strWRK = strWRK & "," & If(Not IsDBNull(DR1.Item("tb1_H01001")) AndAlso DR1.Item("tb1_H01001").Length > 0, """" & Replace(CStr(DR1.Item("tb1_H01001")), """", """""") & """", "")
                    ' Numeric columns are written unquoted, as they come from the reader.
                    strWRK = strWRK & "," & DR1.Item("tb1_H09101")
                    ' Every field after the first is added with a leading comma. Each line
                    ' therefore holds one field per header label, with no trailing comma.
                    strWRK = strWRK & "," & DR1.Item("tb1_H09201")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11201")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17201")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09301")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09401")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09501")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11501")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17501")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09601")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09701")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09801")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11801")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17801")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09901")
                    strWRK = strWRK & "," & DR1.Item("tb1_H10001")
                    ' From here the block switches mostly to tb2 and tb3 columns up to tb2_H14001.
                    ' The table a field comes from does not change how it is written.
                    strWRK = strWRK & "," & DR1.Item("tb2_H13101")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13201")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15201")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19201")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13301")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13401")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13501")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15501")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19501")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13601")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13701")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13801")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15801")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19801")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13901")
                    strWRK = strWRK & "," & DR1.Item("tb2_H14001")

                    ' This is the text column of block 02, placed under #090A. It follows the same
                    ' null, empty and quote-doubling rule as tb1_H01001, so a stored value of a"b
                    ' is written as "a""b".
                    strWRK = strWRK & "," & If(Not IsDBNull(DR1.Item("tb1_H01002")) AndAlso DR1.Item("tb1_H01002").Length > 0, """" & Replace(CStr(DR1.Item("tb1_H01002")), """", """""") & """", "")
                    ' The rest of block 02 mirrors block 01 field for field, with 02 in place of
                    ' 01 in each alias.
                    strWRK = strWRK & "," & DR1.Item("tb1_H09102")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09202")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11202")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17202")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09302")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09402")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09502")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11502")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17502")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09602")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09702")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09802")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11802")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17802")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09902")
                    strWRK = strWRK & "," & DR1.Item("tb1_H10002")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13102")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13202")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15202")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19202")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13302")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13402")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13502")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15502")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19502")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13602")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13702")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13802")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15802")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19802")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13902")
                    strWRK = strWRK & "," & DR1.Item("tb2_H14002")

                    ' This is the text column of block 03, placed under #090B and handled exactly
                    ' like the two text columns before it.
                    strWRK = strWRK & "," & If(Not IsDBNull(DR1.Item("tb1_H01003")) AndAlso DR1.Item("tb1_H01003").Length > 0, """" & Replace(CStr(DR1.Item("tb1_H01003")), """", """""") & """", "")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09103")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09203")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11203")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17203")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09303")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09403")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09503")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11503")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17503")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09603")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09703")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09803")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11803")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17803")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09903")
                    strWRK = strWRK & "," & DR1.Item("tb1_H10003")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13103")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13203")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15203")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19203")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13303")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13403")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13503")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15503")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19503")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13603")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13703")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13803")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15803")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19803")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13903")
                    strWRK = strWRK & "," & DR1.Item("tb2_H14003")

                    ' This is the text column of block 04, placed under #090C, with the same
                    ' handling.
                    strWRK = strWRK & "," & If(Not IsDBNull(DR1.Item("tb1_H01004")) AndAlso DR1.Item("tb1_H01004").Length > 0, """" & Replace(CStr(DR1.Item("tb1_H01004")), """", """""") & """", "")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09104")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09204")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11204")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17204")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09304")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09404")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09504")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11504")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17504")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09604")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09704")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09804")
                    strWRK = strWRK & "," & DR1.Item("tb2_H11804")
                    strWRK = strWRK & "," & DR1.Item("tb3_H17804")
                    strWRK = strWRK & "," & DR1.Item("tb1_H09904")
                    strWRK = strWRK & "," & DR1.Item("tb1_H10004")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13104")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13204")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15204")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19204")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13304")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13404")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13504")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15504")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19504")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13604")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13704")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13804")
                    strWRK = strWRK & "," & DR1.Item("tb2_H15804")
                    strWRK = strWRK & "," & DR1.Item("tb3_H19804")
                    strWRK = strWRK & "," & DR1.Item("tb2_H13904")
                    strWRK = strWRK & "," & DR1.Item("tb2_H14004")

                    strWRK = strWRK & "," & DR1.Item("tb1_H091I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H092I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H112I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H172I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H093I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H094I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H095I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H115I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H175I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H096I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H097I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H098I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H118I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H178I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H099I")
                    strWRK = strWRK & "," & DR1.Item("tb1_H100I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H131I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H132I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H152I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H192I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H133I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H134I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H135I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H155I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H195I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H136I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H137I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H138I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H158I")
                    strWRK = strWRK & "," & DR1.Item("tb3_H198I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H139I")
                    strWRK = strWRK & "," & DR1.Item("tb2_H140I")
                    ' Only data lines pass through CNM_CUT; the header line is written as built.
                    objFile.WriteLine(CNM_CUT(strWRK))

                    ' Only data rows are counted; the header never is.
                    OUTCNT += 1

                Loop
            End If

            ' Closing here flushes the file, and clearing the flag stops Finally from closing it a
            ' second time.
            objFile.Close()
            ' The flag is cleared only after Close returns. If Close itself throws, the flag stays
            ' True and Finally calls Close once more.
            bolFILEOPEN = False

        Catch ex As Exception
            ' The new exception carries the method name and keeps the original as InnerException.
            ' Finally still runs before the exception leaves the method.
            OUTCNT = 0
            ' A failure with message x surfaces as "基22F4CSV出力 x". Because the exception leaves
            ' the method, the earlier False is never returned. Every normal exit returns True,
            ' including one that wrote no data rows, so callers learn about an empty result from
            ' the counters or the missing file.
            Throw New Exception("基22F4CSV出力 " & ex.Message, ex)
        Finally
            ' This is True only when an exception interrupted the Try after the writer was opened.
            ' On the normal path the writer is already closed.
            If bolFILEOPEN Then
                ' Closing here flushes any lines written before the failure. The next step still
                ' deletes that file, because the Catch set OUTCNT to 0.
                objFile.Close()
            End If
            ' A file that received only the header is deleted, because OUTCNT counts data rows
            ' alone. This also runs after an exception, which sets OUTCNT to 0, so a failure
            ' leaves no file, even after some rows, and adds nothing to CHKCNT.
            If OUTCNT = 0 And (System.IO.File.Exists(pPATH)) Then
                ' The writer must already be closed by the steps above, because it keeps the file
                ' open while it lives. And does not short-circuit, so File.Exists runs even when
                ' OUTCNT is not 0.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is a running total across calls and is not reset here. When OUTCNT is 0
                ' and no file exists, this adds nothing.
                CHKCNT += OUTCNT
            End If
            ' DR1 is still Nothing when ExecuteSql2 threw, hence the check. The reader is disposed
            ' only after the file has been dealt with.
            If DR1 IsNot Nothing Then
                ' Disposing releases the reader whether or not every row was read, for example
                ' after an exception in the middle of the loop.
                DR1.Dispose()
            End If
        End Try

        基22F4CSV出力 = True

    End Function


End Class
