Imports System.Web
Imports System.Web.UI
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class CSVCLASS

    '
    Function 基24F4続CSV出力(ByVal g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Writes one CSV row per insurer for the given year and prefecture. Rows cover either the
        ' single insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ (g選択 = 0) or every insurer flagged SEL = 1 in 保険者マスタ (g選択 =
        ' 1). It returns True whenever it returns at all, even when no row matched and the file
        ' was deleted. Any failure is rethrown instead of returning False, so callers that need to
        ' know whether a file exists must check the file or OUTCNT.
        Dim rsｃｓｖ As Odbc.OdbcDataReader = Nothing
        ' SQLtxt collects the whole SELECT before DBC.ExecuteSql2 runs it once. WW_LINEstr is
        ' first filled with the header and then rebuilt for each data row.
        Dim SQLtxt As String = ""
        Dim WW_LINEstr As String = ""
        Dim csv As Boolean = False

        'SQLｻﾏﾘ
        SQLtxt = "select "
        ' Every column is aliased with its table prefix because rows are read back by these alias
        ' names, and the three tables share column names such as 年度.
        SQLtxt += " tb1.年度 As tb1_年度"
        ' The prefecture and insurer aliases feed the second and third output fields. They also
        ' feed the per-row filter that looks up the insurer name, so renaming them means changing
        ' the row code too.
        SQLtxt += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt += ",tb1.保険者番号 As tb1_保険者番号"

        ' Select columns map to header names by their three middle digits and suffix: H09101 is
        ' #091, tb2.H11202 is #112A, H21103 is #211B, H17204 is #172C and H131I is #131I. Suffix
        ' 01 has no letter, 02 is A, 03 is B and 04 is C. The one exception is H010xx, which feeds
        ' #090. Adding a column means adding it here, in the header and in the row, at the same
        ' position in each.
        SQLtxt += ",tb1.H01001 As tb1_H01001"
        ' In each block, tb1 supplies the H01x, H09x, H10x and H21x columns. tb2 supplies the
        ' H11x, H13x, H14x, H15x and H22x columns, and tb3 supplies the H17x and H19x columns.
        ' This first block holds 39 columns ending in 01: H01001 plus the 38 that follow. They
        ' match the 39 header labels from #090 to #140.
        SQLtxt += ",tb1.H09101 As tb1_H09101"
        SQLtxt += ",tb1.H21101 As tb1_H21101"
        SQLtxt += ",tb1.H09201 As tb1_H09201"
        ' The alias prefix must name the same table as the column, because the row code reads this
        ' value back as tb2_H11201. Changing one side without the other makes the lookup by name
        ' fail at run time.
        SQLtxt += ",tb2.H11201 As tb2_H11201"
        SQLtxt += ",tb3.H17201 As tb3_H17201"
        SQLtxt += ",tb1.H09301 As tb1_H09301"
        SQLtxt += ",tb1.H09401 As tb1_H09401"
        SQLtxt += ",tb1.H21201 As tb1_H21201"
        SQLtxt += ",tb1.H09501 As tb1_H09501"
        SQLtxt += ",tb2.H11501 As tb2_H11501"
        SQLtxt += ",tb3.H17501 As tb3_H17501"
        SQLtxt += ",tb1.H09601 As tb1_H09601"
        SQLtxt += ",tb1.H09701 As tb1_H09701"
        SQLtxt += ",tb1.H21301 As tb1_H21301"
        SQLtxt += ",tb1.H09801 As tb1_H09801"
        SQLtxt += ",tb2.H11801 As tb2_H11801"
        SQLtxt += ",tb3.H17801 As tb3_H17801"
        SQLtxt += ",tb1.H09901 As tb1_H09901"
        SQLtxt += ",tb1.H10001 As tb1_H10001"
        ' From H13101 on, the columns fill the half of the block headed #131 to #140, and that
        ' half comes only from tb2 and tb3.
        SQLtxt += ",tb2.H13101 As tb2_H13101"
        SQLtxt += ",tb2.H22101 As tb2_H22101"
        SQLtxt += ",tb2.H13201 As tb2_H13201"
        SQLtxt += ",tb2.H15201 As tb2_H15201"
        SQLtxt += ",tb3.H19201 As tb3_H19201"
        SQLtxt += ",tb2.H13301 As tb2_H13301"
        SQLtxt += ",tb2.H13401 As tb2_H13401"
        SQLtxt += ",tb2.H22201 As tb2_H22201"
        SQLtxt += ",tb2.H13501 As tb2_H13501"
        SQLtxt += ",tb2.H15501 As tb2_H15501"
        SQLtxt += ",tb3.H19501 As tb3_H19501"
        SQLtxt += ",tb2.H13601 As tb2_H13601"
        SQLtxt += ",tb2.H13701 As tb2_H13701"
        SQLtxt += ",tb2.H22301 As tb2_H22301"
        SQLtxt += ",tb2.H13801 As tb2_H13801"
        SQLtxt += ",tb2.H15801 As tb2_H15801"
        SQLtxt += ",tb3.H19801 As tb3_H19801"
        SQLtxt += ",tb2.H13901 As tb2_H13901"
        ' H14001 ends the first block. The next column must be H01002, so that each block's
        ' leading H010 column stays in step with the quoted leading field of the matching row
        ' block.
        SQLtxt += ",tb2.H14001 As tb2_H14001"

        ' The second block repeats the first block's 39 columns in the same order with suffix 02.
        ' It feeds the header labels that end in A.
        SQLtxt += ",tb1.H01002 As tb1_H01002"
        SQLtxt += ",tb1.H09102 As tb1_H09102"
        SQLtxt += ",tb1.H21102 As tb1_H21102"
        SQLtxt += ",tb1.H09202 As tb1_H09202"
        SQLtxt += ",tb2.H11202 As tb2_H11202"
        SQLtxt += ",tb3.H17202 As tb3_H17202"
        SQLtxt += ",tb1.H09302 As tb1_H09302"
        SQLtxt += ",tb1.H09402 As tb1_H09402"
        SQLtxt += ",tb1.H21202 As tb1_H21202"
        SQLtxt += ",tb1.H09502 As tb1_H09502"
        SQLtxt += ",tb2.H11502 As tb2_H11502"
        SQLtxt += ",tb3.H17502 As tb3_H17502"
        SQLtxt += ",tb1.H09602 As tb1_H09602"
        SQLtxt += ",tb1.H09702 As tb1_H09702"
        SQLtxt += ",tb1.H21302 As tb1_H21302"
        SQLtxt += ",tb1.H09802 As tb1_H09802"
        SQLtxt += ",tb2.H11802 As tb2_H11802"
        SQLtxt += ",tb3.H17802 As tb3_H17802"
        SQLtxt += ",tb1.H09902 As tb1_H09902"
        SQLtxt += ",tb1.H10002 As tb1_H10002"
        SQLtxt += ",tb2.H13102 As tb2_H13102"
        SQLtxt += ",tb2.H22102 As tb2_H22102"
        SQLtxt += ",tb2.H13202 As tb2_H13202"
        SQLtxt += ",tb2.H15202 As tb2_H15202"
        SQLtxt += ",tb3.H19202 As tb3_H19202"
        SQLtxt += ",tb2.H13302 As tb2_H13302"
        SQLtxt += ",tb2.H13402 As tb2_H13402"
        SQLtxt += ",tb2.H22202 As tb2_H22202"
        SQLtxt += ",tb2.H13502 As tb2_H13502"
        SQLtxt += ",tb2.H15502 As tb2_H15502"
        SQLtxt += ",tb3.H19502 As tb3_H19502"
        SQLtxt += ",tb2.H13602 As tb2_H13602"
        SQLtxt += ",tb2.H13702 As tb2_H13702"
        SQLtxt += ",tb2.H22302 As tb2_H22302"
        SQLtxt += ",tb2.H13802 As tb2_H13802"
        SQLtxt += ",tb2.H15802 As tb2_H15802"
        SQLtxt += ",tb3.H19802 As tb3_H19802"
        SQLtxt += ",tb2.H13902 As tb2_H13902"
        SQLtxt += ",tb2.H14002 As tb2_H14002"

        ' Suffix 03 forms the third block of 39 and feeds the labels that end in B.
        SQLtxt += ",tb1.H01003 As tb1_H01003"
        SQLtxt += ",tb1.H09103 As tb1_H09103"
        SQLtxt += ",tb1.H21103 As tb1_H21103"
        SQLtxt += ",tb1.H09203 As tb1_H09203"
        SQLtxt += ",tb2.H11203 As tb2_H11203"
        SQLtxt += ",tb3.H17203 As tb3_H17203"
        SQLtxt += ",tb1.H09303 As tb1_H09303"
        SQLtxt += ",tb1.H09403 As tb1_H09403"
        SQLtxt += ",tb1.H21203 As tb1_H21203"
        SQLtxt += ",tb1.H09503 As tb1_H09503"
        SQLtxt += ",tb2.H11503 As tb2_H11503"
        SQLtxt += ",tb3.H17503 As tb3_H17503"
        SQLtxt += ",tb1.H09603 As tb1_H09603"
        SQLtxt += ",tb1.H09703 As tb1_H09703"
        SQLtxt += ",tb1.H21303 As tb1_H21303"
        SQLtxt += ",tb1.H09803 As tb1_H09803"
        SQLtxt += ",tb2.H11803 As tb2_H11803"
        SQLtxt += ",tb3.H17803 As tb3_H17803"
        SQLtxt += ",tb1.H09903 As tb1_H09903"
        SQLtxt += ",tb1.H10003 As tb1_H10003"
        SQLtxt += ",tb2.H13103 As tb2_H13103"
        SQLtxt += ",tb2.H22103 As tb2_H22103"
        SQLtxt += ",tb2.H13203 As tb2_H13203"
        SQLtxt += ",tb2.H15203 As tb2_H15203"
        SQLtxt += ",tb3.H19203 As tb3_H19203"
        SQLtxt += ",tb2.H13303 As tb2_H13303"
        SQLtxt += ",tb2.H13403 As tb2_H13403"
        SQLtxt += ",tb2.H22203 As tb2_H22203"
        SQLtxt += ",tb2.H13503 As tb2_H13503"
        SQLtxt += ",tb2.H15503 As tb2_H15503"
        SQLtxt += ",tb3.H19503 As tb3_H19503"
        SQLtxt += ",tb2.H13603 As tb2_H13603"
        SQLtxt += ",tb2.H13703 As tb2_H13703"
        SQLtxt += ",tb2.H22303 As tb2_H22303"
        SQLtxt += ",tb2.H13803 As tb2_H13803"
        SQLtxt += ",tb2.H15803 As tb2_H15803"
        SQLtxt += ",tb3.H19803 As tb3_H19803"
        SQLtxt += ",tb2.H13903 As tb2_H13903"
        SQLtxt += ",tb2.H14003 As tb2_H14003"

        ' Suffix 04 forms the fourth block of 39 and feeds the labels that end in C. Its order
        ' must mirror the other three blocks exactly.
        SQLtxt += ",tb1.H01004 As tb1_H01004"
        SQLtxt += ",tb1.H09104 As tb1_H09104"
        SQLtxt += ",tb1.H21104 As tb1_H21104"
        SQLtxt += ",tb1.H09204 As tb1_H09204"
        SQLtxt += ",tb2.H11204 As tb2_H11204"
        SQLtxt += ",tb3.H17204 As tb3_H17204"
        SQLtxt += ",tb1.H09304 As tb1_H09304"
        SQLtxt += ",tb1.H09404 As tb1_H09404"
        SQLtxt += ",tb1.H21204 As tb1_H21204"
        SQLtxt += ",tb1.H09504 As tb1_H09504"
        SQLtxt += ",tb2.H11504 As tb2_H11504"
        SQLtxt += ",tb3.H17504 As tb3_H17504"
        SQLtxt += ",tb1.H09604 As tb1_H09604"
        SQLtxt += ",tb1.H09704 As tb1_H09704"
        SQLtxt += ",tb1.H21304 As tb1_H21304"
        SQLtxt += ",tb1.H09804 As tb1_H09804"
        SQLtxt += ",tb2.H11804 As tb2_H11804"
        SQLtxt += ",tb3.H17804 As tb3_H17804"
        SQLtxt += ",tb1.H09904 As tb1_H09904"
        SQLtxt += ",tb1.H10004 As tb1_H10004"
        SQLtxt += ",tb2.H13104 As tb2_H13104"
        SQLtxt += ",tb2.H22104 As tb2_H22104"
        SQLtxt += ",tb2.H13204 As tb2_H13204"
        SQLtxt += ",tb2.H15204 As tb2_H15204"
        SQLtxt += ",tb3.H19204 As tb3_H19204"
        SQLtxt += ",tb2.H13304 As tb2_H13304"
        SQLtxt += ",tb2.H13404 As tb2_H13404"
        SQLtxt += ",tb2.H22204 As tb2_H22204"
        SQLtxt += ",tb2.H13504 As tb2_H13504"
        SQLtxt += ",tb2.H15504 As tb2_H15504"
        SQLtxt += ",tb3.H19504 As tb3_H19504"
        SQLtxt += ",tb2.H13604 As tb2_H13604"
        SQLtxt += ",tb2.H13704 As tb2_H13704"
        SQLtxt += ",tb2.H22304 As tb2_H22304"
        SQLtxt += ",tb2.H13804 As tb2_H13804"
        SQLtxt += ",tb2.H15804 As tb2_H15804"
        SQLtxt += ",tb3.H19804 As tb3_H19804"
        SQLtxt += ",tb2.H13904 As tb2_H13904"
        SQLtxt += ",tb2.H14004 As tb2_H14004"

        SQLtxt += ",tb1.H091I As tb1_H091I"
        SQLtxt += ",tb1.H211I As tb1_H211I"
        SQLtxt += ",tb1.H092I As tb1_H092I"
        SQLtxt += ",tb2.H112I As tb2_H112I"
        SQLtxt += ",tb3.H172I As tb3_H172I"
        SQLtxt += ",tb1.H093I As tb1_H093I"
        SQLtxt += ",tb1.H094I As tb1_H094I"
        SQLtxt += ",tb1.H212I As tb1_H212I"
        SQLtxt += ",tb1.H095I As tb1_H095I"
        SQLtxt += ",tb2.H115I As tb2_H115I"
        SQLtxt += ",tb3.H175I As tb3_H175I"
        SQLtxt += ",tb1.H096I As tb1_H096I"
        SQLtxt += ",tb1.H097I As tb1_H097I"
        SQLtxt += ",tb1.H213I As tb1_H213I"
        SQLtxt += ",tb1.H098I As tb1_H098I"
        SQLtxt += ",tb2.H118I As tb2_H118I"
        SQLtxt += ",tb3.H178I As tb3_H178I"
        SQLtxt += ",tb1.H099I As tb1_H099I"
        SQLtxt += ",tb1.H100I As tb1_H100I"
        SQLtxt += ",tb2.H131I As tb2_H131I"
        SQLtxt += ",tb2.H221I As tb2_H221I"
        SQLtxt += ",tb2.H132I As tb2_H132I"
        SQLtxt += ",tb2.H152I As tb2_H152I"
        SQLtxt += ",tb3.H192I As tb3_H192I"
        SQLtxt += ",tb2.H133I As tb2_H133I"
        SQLtxt += ",tb2.H134I As tb2_H134I"
        SQLtxt += ",tb2.H222I As tb2_H222I"
        SQLtxt += ",tb2.H135I As tb2_H135I"
        SQLtxt += ",tb2.H155I As tb2_H155I"
        SQLtxt += ",tb3.H195I As tb3_H195I"
        SQLtxt += ",tb2.H136I As tb2_H136I"
        SQLtxt += ",tb2.H137I As tb2_H137I"
        SQLtxt += ",tb2.H223I As tb2_H223I"
        SQLtxt += ",tb2.H138I As tb2_H138I"
        SQLtxt += ",tb2.H158I As tb2_H158I"
        SQLtxt += ",tb3.H198I As tb3_H198I"
        SQLtxt += ",tb2.H139I As tb2_H139I"
        ' H140I is the last select column, and the row's last field reads tb2_H140I, so both lists
        ' end together.
        SQLtxt += ",tb2.H140I As tb2_H140I"

        ' tb1 drives the query: the WHERE and ORDER BY clauses below test only tb1's key columns.
        ' The joins then require tb2 and tb3 to carry the same key.
        SQLtxt += " from 様式24HF04N As tb1 "
        ' These are inner joins on year, prefecture and insurer, so an insurer is exported only if
        ' all three tables have a row for that key.
        SQLtxt += " inner join 様式24HF042N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' Both joins compare against tb1, so tb2 and tb3 rows meet only through tb1's key. If a
        ' key appears more than once in any table, the join multiplies the output lines for that
        ' insurer.
        SQLtxt += " inner join 様式24HF043N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' Single quotes in the year are doubled so it stays one SQL string literal. Prefecture and
        ' insurer numbers go through Val and are inlined as numbers: "13" gives 13, "01" gives 1,
        ' and empty or non-numeric text gives 0.
        SQLtxt = SQLtxt + " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   "
        ' g選択 is inlined as a literal so the database picks the branch. With 0 the text reads
        ' "(0=0 and tb1.保険者番号=7) or (0=1 and ...)", which leaves only the single-insurer test. Any
        ' value other than 0 or 1 makes both branches false, so no row is selected and the file is
        ' removed.
        SQLtxt = SQLtxt + "((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  "
        ' In mode 1 the insurer parameter is ignored, but the year and prefecture filters still
        ' apply. An insurer with no master row gets NULL from the subquery and is left out. The
        ' subquery must yield a single value, so 保険者マスタ needs at most one row per TCD/HCD pair.
        SQLtxt = SQLtxt + "(" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Rows come out sorted by year, then prefecture, then insurer number.
        SQLtxt += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F4続CSV出力 = False
        ' Code page 932 is Shift-JIS, and the header and insurer names are Japanese text written
        ' in that encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so an existing file at pPATH is truncated before the query runs, even
        ' if the query later returns nothing.
        Dim sw As New StreamWriter(pPATH, False, enc)
        ' csv is set only after the constructor returns, and the constructor sits before Try. If
        ' it throws, for example on a bad path, the exception reaches the caller without the
        ' method-name prefix, and none of the Finally steps run.
        csv = True

        Try
            '----------
            'ヘッダー1
            WW_LINEstr = ""
            ' Header fields are all quoted, including the numeric-code labels.
            WW_LINEstr += """年度"""
            ' Four key labels come before the 194 data labels, giving 198 fields per line. Every
            ' data row must produce the same count.
            WW_LINEstr += ",""都道府県番号"""
            WW_LINEstr += ",""市町村番号"""
            WW_LINEstr += ",""市町村名"""

            ' Each half-block follows a fixed rhythm. After #091, #094 and #097 comes a #21x
            ' label, and after #092, #095 and #098 come a #11x and a #17x label. The select list
            ' and the row code follow the same rhythm, so a new column goes at the matching spot
            ' in all three.
            WW_LINEstr += ",""#090"""
            WW_LINEstr += ",""#091"""
            WW_LINEstr += ",""#211"""
            WW_LINEstr += ",""#092"""
            WW_LINEstr += ",""#112"""
            WW_LINEstr += ",""#172"""
            WW_LINEstr += ",""#093"""
            WW_LINEstr += ",""#094"""
            WW_LINEstr += ",""#212"""
            WW_LINEstr += ",""#095"""
            WW_LINEstr += ",""#115"""
            WW_LINEstr += ",""#175"""
            WW_LINEstr += ",""#096"""
            WW_LINEstr += ",""#097"""
            WW_LINEstr += ",""#213"""
            WW_LINEstr += ",""#098"""
            WW_LINEstr += ",""#118"""
            WW_LINEstr += ",""#178"""
            WW_LINEstr += ",""#099"""
            WW_LINEstr += ",""#100"""

            ' The second half repeats that rhythm. A #22x label follows #131, #134 and #137, and
            ' #15x and #19x labels follow #132, #135 and #138.
            WW_LINEstr += ",""#131"""
            WW_LINEstr += ",""#221"""
            WW_LINEstr += ",""#132"""
            WW_LINEstr += ",""#152"""
            WW_LINEstr += ",""#192"""
            WW_LINEstr += ",""#133"""
            WW_LINEstr += ",""#134"""
            WW_LINEstr += ",""#222"""
            WW_LINEstr += ",""#135"""
            WW_LINEstr += ",""#155"""
            WW_LINEstr += ",""#195"""
            WW_LINEstr += ",""#136"""
            WW_LINEstr += ",""#137"""
            WW_LINEstr += ",""#223"""
            WW_LINEstr += ",""#138"""
            WW_LINEstr += ",""#158"""
            WW_LINEstr += ",""#198"""
            WW_LINEstr += ",""#139"""
            ' #140 closes the unlettered block after 39 labels, and #090A starts the A block next.
            WW_LINEstr += ",""#140"""

            ' The A, B and C blocks copy the unlettered block's 39 labels in order and add only
            ' the letter. Each of their fields therefore sits 39, 78 or 117 positions after the
            ' matching unlettered field.
            WW_LINEstr += ",""#090A"""
            WW_LINEstr += ",""#091A"""
            WW_LINEstr += ",""#211A"""
            WW_LINEstr += ",""#092A"""
            WW_LINEstr += ",""#112A"""
            WW_LINEstr += ",""#172A"""
            WW_LINEstr += ",""#093A"""
            WW_LINEstr += ",""#094A"""
            WW_LINEstr += ",""#212A"""
            WW_LINEstr += ",""#095A"""
            WW_LINEstr += ",""#115A"""
            WW_LINEstr += ",""#175A"""
            WW_LINEstr += ",""#096A"""
            WW_LINEstr += ",""#097A"""
            WW_LINEstr += ",""#213A"""
            WW_LINEstr += ",""#098A"""
            WW_LINEstr += ",""#118A"""
            WW_LINEstr += ",""#178A"""
            WW_LINEstr += ",""#099A"""
            WW_LINEstr += ",""#100A"""

            WW_LINEstr += ",""#131A"""
            WW_LINEstr += ",""#221A"""
            WW_LINEstr += ",""#132A"""
            WW_LINEstr += ",""#152A"""
            WW_LINEstr += ",""#192A"""
            WW_LINEstr += ",""#133A"""
            WW_LINEstr += ",""#134A"""
            WW_LINEstr += ",""#222A"""
            WW_LINEstr += ",""#135A"""
            WW_LINEstr += ",""#155A"""
            WW_LINEstr += ",""#195A"""
            WW_LINEstr += ",""#136A"""
            WW_LINEstr += ",""#137A"""
            WW_LINEstr += ",""#223A"""
            WW_LINEstr += ",""#138A"""
            WW_LINEstr += ",""#158A"""
            WW_LINEstr += ",""#198A"""
            WW_LINEstr += ",""#139A"""
            WW_LINEstr += ",""#140A"""

            ' The B labels pair with the suffix-03 values, which the row loop writes under the ②
            ' comment.
            WW_LINEstr += ",""#090B"""
            WW_LINEstr += ",""#091B"""
            WW_LINEstr += ",""#211B"""
            WW_LINEstr += ",""#092B"""
            WW_LINEstr += ",""#112B"""
            WW_LINEstr += ",""#172B"""
            WW_LINEstr += ",""#093B"""
            WW_LINEstr += ",""#094B"""
            WW_LINEstr += ",""#212B"""
            WW_LINEstr += ",""#095B"""
            WW_LINEstr += ",""#115B"""
            WW_LINEstr += ",""#175B"""
            WW_LINEstr += ",""#096B"""
            WW_LINEstr += ",""#097B"""
            WW_LINEstr += ",""#213B"""
            WW_LINEstr += ",""#098B"""
            WW_LINEstr += ",""#118B"""
            WW_LINEstr += ",""#178B"""
            WW_LINEstr += ",""#099B"""
            WW_LINEstr += ",""#100B"""

            WW_LINEstr += ",""#131B"""
            WW_LINEstr += ",""#221B"""
            WW_LINEstr += ",""#132B"""
            WW_LINEstr += ",""#152B"""
            WW_LINEstr += ",""#192B"""
            WW_LINEstr += ",""#133B"""
            WW_LINEstr += ",""#134B"""
            WW_LINEstr += ",""#222B"""
            WW_LINEstr += ",""#135B"""
            WW_LINEstr += ",""#155B"""
            WW_LINEstr += ",""#195B"""
            WW_LINEstr += ",""#136B"""
            WW_LINEstr += ",""#137B"""
            WW_LINEstr += ",""#223B"""
            WW_LINEstr += ",""#138B"""
            WW_LINEstr += ",""#158B"""
            WW_LINEstr += ",""#198B"""
            WW_LINEstr += ",""#139B"""
            WW_LINEstr += ",""#140B"""

            ' The C labels pair with the suffix-04 values, which the row loop writes under the ③
            ' comment.
            WW_LINEstr += ",""#090C"""
            WW_LINEstr += ",""#091C"""
            WW_LINEstr += ",""#211C"""
            WW_LINEstr += ",""#092C"""
            WW_LINEstr += ",""#112C"""
            WW_LINEstr += ",""#172C"""
            WW_LINEstr += ",""#093C"""
            WW_LINEstr += ",""#094C"""
            WW_LINEstr += ",""#212C"""
            WW_LINEstr += ",""#095C"""
            WW_LINEstr += ",""#115C"""
            WW_LINEstr += ",""#175C"""
            WW_LINEstr += ",""#096C"""
            WW_LINEstr += ",""#097C"""
            WW_LINEstr += ",""#213C"""
            WW_LINEstr += ",""#098C"""
            WW_LINEstr += ",""#118C"""
            WW_LINEstr += ",""#178C"""
            WW_LINEstr += ",""#099C"""
            WW_LINEstr += ",""#100C"""

            WW_LINEstr += ",""#131C"""
            WW_LINEstr += ",""#221C"""
            WW_LINEstr += ",""#132C"""
            WW_LINEstr += ",""#152C"""
            WW_LINEstr += ",""#192C"""
            WW_LINEstr += ",""#133C"""
            WW_LINEstr += ",""#134C"""
            WW_LINEstr += ",""#222C"""
            WW_LINEstr += ",""#135C"""
            WW_LINEstr += ",""#155C"""
            WW_LINEstr += ",""#195C"""
            WW_LINEstr += ",""#136C"""
            WW_LINEstr += ",""#137C"""
            WW_LINEstr += ",""#223C"""
            WW_LINEstr += ",""#138C"""
            WW_LINEstr += ",""#158C"""
            WW_LINEstr += ",""#198C"""
            WW_LINEstr += ",""#139C"""
            WW_LINEstr += ",""#140C"""

            WW_LINEstr += ",""#091I"""
            WW_LINEstr += ",""#211I"""
            WW_LINEstr += ",""#092I"""
            WW_LINEstr += ",""#112I"""
            WW_LINEstr += ",""#172I"""
            WW_LINEstr += ",""#093I"""
            WW_LINEstr += ",""#094I"""
            WW_LINEstr += ",""#212I"""
            WW_LINEstr += ",""#095I"""
            WW_LINEstr += ",""#115I"""
            WW_LINEstr += ",""#175I"""
            WW_LINEstr += ",""#096I"""
            WW_LINEstr += ",""#097I"""
            WW_LINEstr += ",""#213I"""
            WW_LINEstr += ",""#098I"""
            WW_LINEstr += ",""#118I"""
            WW_LINEstr += ",""#178I"""
            WW_LINEstr += ",""#099I"""
            WW_LINEstr += ",""#100I"""

            WW_LINEstr += ",""#131I"""
            WW_LINEstr += ",""#221I"""
            WW_LINEstr += ",""#132I"""
            WW_LINEstr += ",""#152I"""
            WW_LINEstr += ",""#192I"""
            WW_LINEstr += ",""#133I"""
            WW_LINEstr += ",""#134I"""
            WW_LINEstr += ",""#222I"""
            WW_LINEstr += ",""#135I"""
            WW_LINEstr += ",""#155I"""
            WW_LINEstr += ",""#195I"""
            WW_LINEstr += ",""#136I"""
            WW_LINEstr += ",""#137I"""
            WW_LINEstr += ",""#223I"""
            WW_LINEstr += ",""#138I"""
            WW_LINEstr += ",""#158I"""
            WW_LINEstr += ",""#198I"""
            WW_LINEstr += ",""#139I"""
            WW_LINEstr += ",""#140I"""

            ' The header goes out before the query runs. If the query fails or returns nothing,
            ' the file still holds this one line, and Finally then deletes it because OUTCNT is 0.
            sw.WriteLine(WW_LINEstr)

            'EXCEL出力
            OUTCNT = 0
            ' The header is already written before the query runs. OUTCNT is reset just before
            ' this so the zero-row check in Finally counts only this export's data rows.
            rsｃｓｖ = DBC.ExecuteSql2(SQLtxt)
            If rsｃｓｖ.HasRows Then
                ' Each Read moves to the next joined row in ORDER BY sequence, and each row
                ' becomes exactly one output line.
                While rsｃｓｖ.Read
                    ' CDate must succeed on the year value. If the value cannot be converted, the
                    ' exception goes to the Catch, and the export is abandoned with its file
                    ' deleted.
                    Dim w年度 As Date = CDate(rsｃｓｖ("tb1_年度"))

                    ' The buffer must be cleared for each row, because every field below is
                    ' appended with += onto whatever it already holds.
                    WW_LINEstr = ""

                    '  年度，都道府県コード，市町村コード，市町村名(a列～b列) (mandatory)
                    '#確定データはスナップショットの年度を表記
                    WW_LINEstr += """" & GetWareki2(rsｃｓｖ("tb1_年度"), "ggJJ年度") & """"

                    ' Codes are zero-padded: prefecture 1 becomes "01" and insurer 7 becomes
                    ' "007". Longer values are not cut, so insurer 1234 stays "1234".
                    WW_LINEstr += "," & Val(rsｃｓｖ("tb1_都道府県番号")).ToString("00")
                    WW_LINEstr += "," & Val(rsｃｓｖ("tb1_保険者番号")).ToString("000")

                    ' The insurer name fills the 市町村名 column. It is looked up with the same
                    ' TCD/HCD pair the WHERE subquery uses, taken from the row rather than from
                    ' the parameters. The insurer number above fills the column headed 市町村番号.
                    WW_LINEstr += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & rsｃｓｖ("tb1_都道府県番号") & " AND " & "HCD" & "=" & rsｃｓｖ("tb1_保険者番号")) & """"

                    '### #090：同年度分高額療養費等-高額該当返還額（人数） 
                    WW_LINEstr += "," & If(Not IsDBNull(rsｃｓｖ("tb1_H01001")) AndAlso rsｃｓｖ("tb1_H01001").Length > 0, """" & Replace(CStr(rsｃｓｖ("tb1_H01001")), """", """""") & """", "")
                    ' Only the first field of each block, the H010 column, is quoted. That field
                    ' has inner double quotes doubled and is left empty for DBNull or zero-length
                    ' text, and AndAlso keeps Length from being read on DBNull. This field and
                    ' every later one are appended unquoted, exactly as & turns them into text, so
                    ' they depend on the stored values holding no commas or quotes.
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09101")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21101")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09201")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11201")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17201")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09301")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09401")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21201")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09501")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11501")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17501")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09601")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09701")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21301")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09801")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11801")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17801")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09901")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H10001")
                    ' From here the row fills the #131 to #140 half of the unlettered block, in
                    ' the header's order: #131, #221, #132 and so on.
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13101")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22101")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13201")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15201")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19201")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13301")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13401")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22201")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13501")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15501")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19501")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13601")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13701")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22301")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13801")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15801")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19801")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13901")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H14001")

                    '*********** ①同年度分高額療養費等　  ***********
                    WW_LINEstr += "," & If(Not IsDBNull(rsｃｓｖ("tb1_H01002")) AndAlso rsｃｓｖ("tb1_H01002").Length > 0, """" & Replace(CStr(rsｃｓｖ("tb1_H01002")), """", """""") & """", "")
                    ' The A block began on the line above, with H01002 at output field 44, after 4
                    ' key fields and 39 unlettered fields. This H09102 value is field 45.
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09102")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21102")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09202")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11202")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17202")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09302")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09402")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21202")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09502")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11502")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17502")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09602")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09702")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21302")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09802")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11802")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17802")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09902")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H10002")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13102")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22102")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13202")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15202")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19202")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13302")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13402")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22202")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13502")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15502")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19502")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13602")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13702")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22302")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13802")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15802")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19802")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13902")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H14002")

                    '*********** ②過年度分高額療養費等　  ***********
                    WW_LINEstr += "," & If(Not IsDBNull(rsｃｓｖ("tb1_H01003")) AndAlso rsｃｓｖ("tb1_H01003").Length > 0, """" & Replace(CStr(rsｃｓｖ("tb1_H01003")), """", """""") & """", "")
                    ' The B block began on the line above, with H01003 at field 83 (44 + 39). This
                    ' H09103 value is field 84.
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09103")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21103")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09203")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11203")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17203")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09303")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09403")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21203")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09503")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11503")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17503")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09603")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09703")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21303")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09803")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11803")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17803")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09903")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H10003")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13103")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22103")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13203")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15203")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19203")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13303")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13403")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22203")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13503")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15503")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19503")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13603")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13703")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22303")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13803")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15803")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19803")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13903")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H14003")

                    '*********** ③合計　  ***********
                    WW_LINEstr += "," & If(Not IsDBNull(rsｃｓｖ("tb1_H01004")) AndAlso rsｃｓｖ("tb1_H01004").Length > 0, """" & Replace(CStr(rsｃｓｖ("tb1_H01004")), """", """""") & """", "")
                    ' The C block began on the line above, with H01004 at field 122 (83 + 39).
                    ' This H09104 value is field 123.
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09104")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21104")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09204")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11204")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17204")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09304")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09404")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21204")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09504")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11504")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17504")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09604")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09704")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H21304")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09804")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H11804")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H17804")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H09904")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H10004")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13104")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22104")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13204")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15204")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19204")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13304")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13404")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22204")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13504")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15504")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19504")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13604")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13704")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H22304")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13804")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H15804")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H19804")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H13904")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H14004")

                    '*********** 「①　②　③」 以外　  ***********
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H091I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H211I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H092I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H112I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H172I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H093I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H094I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H212I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H095I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H115I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H175I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H096I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H097I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H213I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H098I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H118I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H178I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H099I")
                    WW_LINEstr += "," & rsｃｓｖ("tb1_H100I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H131I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H221I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H132I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H152I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H192I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H133I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H134I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H222I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H135I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H155I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H195I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H136I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H137I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H223I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H138I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H158I")
                    WW_LINEstr += "," & rsｃｓｖ("tb3_H198I")
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H139I")
                    ' Every field is written with a comma in front, so no separator follows this
                    ' last value and the line ends right after it.
                    WW_LINEstr += "," & rsｃｓｖ("tb2_H140I")

                    ' Only data lines pass through CNM_CUT, while the header line is written as
                    ' built.
                    sw.WriteLine(CNM_CUT(WW_LINEstr))
                    ' OUTCNT grows only after WriteLine returns. When the loop ends normally, it
                    ' equals the number of data lines in the file.
                    OUTCNT = OUTCNT + 1
                End While
            End If

            '----------

            sw.Close()
            ' Clearing the flag right after Close keeps Finally from closing the writer a second
            ' time on the success path.
            csv = False
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' InnerException.
            OUTCNT = 0
            ' OUTCNT was set to 0 just above, so Finally deletes the file even if rows were
            ' already written. A failure on the fifth row, after four written lines, leaves no
            ' file and adds nothing to CHKCNT.
            Throw New Exception("基24F4続CSV出力 " & ex.Message, ex)
        Finally
            ' csv is True from the moment the writer opens until the normal Close, so the writer
            ' is closed here only when an exception skipped that Close.
            If csv = True Then
                ' On this path the writer may still hold buffered lines. Closing it flushes them
                ' and releases the file so the Delete below can remove it.
                sw.Close()
            End If

            ' This runs after the writer has been closed above, because deleting while the
            ' StreamWriter still holds the file would fail. A zero-row export therefore leaves no
            ' file, not a header-only file.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True Then
                '0件の場合、ファイルを消す
                IO.File.Delete(pPATH)
            Else
                ' CHKCNT accumulates data rows across exports and gains nothing when this export
                ' wrote no rows.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' rsｃｓｖ stays Nothing if ExecuteSql2 threw, hence the check. Otherwise the reader is
            ' disposed here on both success and failure.
            If rsｃｓｖ IsNot Nothing Then
                rsｃｓｖ.Dispose()
            End If
        End Try

        基24F4続CSV出力 = True
    End Function


End Class
