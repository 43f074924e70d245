Imports System.Data.Odbc

Partial Public Class ClsKousin
    ''' <summary>
    ''' gikbn1 picks the insurer filter in the WHERE clause: 0 limits the run to the single insurer
    ''' in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 covers every insurer whose 保険者マスタ row has SEL = 1, and any other value
    ''' matches no rows. The function returns True when the loop finishes; failures surface as an
    ''' exception instead of a False result.
    ''' </summary>
    Public Function 基024F1続更(ByVal gikbn1 As Integer) As Boolean
        ' The reader is owned by this method and is disposed in the Finally block, so it is
        ' released whether the loop completes or throws.
        Dim my_dr As OdbcDataReader = Nothing
        ' Stays False unless every row is processed without an exception; it is set to True only
        ' after the loop ends.
        Dim rtn As Boolean = False
        Dim sql As String

        ' Each selected column is aliased with its table prefix (tb1_, tb2_, tb3_). The loop reads
        ' values by these aliases, so adding or renaming a column means changing both the alias
        ' here and the matching my_dr.Item call.
        sql = "select "
        ' All three PKSEQ values are selected so that each of the three UPDATEs can target its own
        ' table's row, not just the driving tb1 row.
        sql &= " tb1.PKSEQ as tb1_PKSEQ"
        sql &= ",tb2.PKSEQ as tb2_PKSEQ"
        sql &= ",tb3.PKSEQ as tb3_PKSEQ"
        ' The key columns are read back per row and reused to build the where-clauses for every
        ' Refer and Refer2 lookup, so each lookup is scoped to the same year, prefecture and
        ' insurer as the row being updated.
        sql &= ",tb1.年度 as tb1_年度"
        sql &= ",tb1.都道府県番号 as tb1_都道府県番号"
        sql &= ",tb1.保険者番号 as tb1_保険者番号"
        ' H01001 to H01004 are selected, but the UPDATE below takes their new values from
        ' 様式24HF02N through Refer, not from these selected columns.
        sql &= ",tb1.H01001 as tb1_H01001"
        sql &= ",tb1.H01002 as tb1_H01002"
        sql &= ",tb1.H01003 as tb1_H01003"
        sql &= ",tb1.H01004 as tb1_H01004"
        sql &= ",tb1.H01101 as tb1_H01101"
        sql &= ",tb1.H01102 as tb1_H01102"
        sql &= ",tb1.H01103 as tb1_H01103"
        sql &= ",tb1.H01104 as tb1_H01104"
        sql &= ",tb1.H01201 as tb1_H01201"
        sql &= ",tb1.H01202 as tb1_H01202"
        sql &= ",tb1.H01203 as tb1_H01203"
        sql &= ",tb1.H01204 as tb1_H01204"
        sql &= ",tb1.H01301 as tb1_H01301"
        sql &= ",tb1.H01302 as tb1_H01302"
        sql &= ",tb1.H01303 as tb1_H01303"
        sql &= ",tb1.H01304 as tb1_H01304"
        sql &= ",tb1.H01401 as tb1_H01401"
        sql &= ",tb1.H01402 as tb1_H01402"
        sql &= ",tb1.H01403 as tb1_H01403"
        sql &= ",tb1.H01404 as tb1_H01404"
        sql &= ",tb1.H01501 as tb1_H01501"
        sql &= ",tb1.H01502 as tb1_H01502"
        sql &= ",tb1.H01503 as tb1_H01503"
        sql &= ",tb1.H01504 as tb1_H01504"
        sql &= ",tb1.H01601 as tb1_H01601"
        sql &= ",tb1.H01602 as tb1_H01602"
        sql &= ",tb1.H01603 as tb1_H01603"
        sql &= ",tb1.H01604 as tb1_H01604"
        sql &= ",tb1.H01701 as tb1_H01701"
        sql &= ",tb1.H01702 as tb1_H01702"
        sql &= ",tb1.H01703 as tb1_H01703"
        sql &= ",tb1.H01704 as tb1_H01704"
        sql &= ",tb1.H01801 as tb1_H01801"
        sql &= ",tb1.H01802 as tb1_H01802"
        sql &= ",tb1.H01803 as tb1_H01803"
        sql &= ",tb1.H01804 as tb1_H01804"
        sql &= ",tb1.H01901 as tb1_H01901"
        sql &= ",tb1.H01902 as tb1_H01902"
        sql &= ",tb1.H01903 as tb1_H01903"
        sql &= ",tb1.H01904 as tb1_H01904"
        sql &= ",tb1.H02001 as tb1_H02001"
        sql &= ",tb1.H02002 as tb1_H02002"
        sql &= ",tb1.H02003 as tb1_H02003"
        sql &= ",tb1.H02004 as tb1_H02004"
        sql &= ",tb1.H02201 as tb1_H02201"
        sql &= ",tb1.H02202 as tb1_H02202"
        sql &= ",tb1.H02203 as tb1_H02203"
        sql &= ",tb1.H02204 as tb1_H02204"
        sql &= ",tb1.H04101 as tb1_H04101"
        sql &= ",tb1.H04102 as tb1_H04102"
        sql &= ",tb1.H04103 as tb1_H04103"
        sql &= ",tb1.H04104 as tb1_H04104"
        sql &= ",tb1.H011I as tb1_H011I"
        sql &= ",tb1.H012I as tb1_H012I"
        sql &= ",tb1.H013I as tb1_H013I"
        sql &= ",tb1.H014I as tb1_H014I"
        sql &= ",tb1.H015I as tb1_H015I"
        sql &= ",tb1.H016I as tb1_H016I"
        sql &= ",tb1.H017I as tb1_H017I"
        sql &= ",tb1.H018I as tb1_H018I"
        sql &= ",tb1.H019I as tb1_H019I"
        sql &= ",tb1.H020I as tb1_H020I"
        sql &= ",tb1.H022I as tb1_H022I"
        ' 省令8条 is overwritten from 算定省令 in the first UPDATE; its current value is selected but not
        ' read.
        sql &= ",tb1.省令8条 as tb1_省令8条"
        sql &= ",tb2.H02301 as tb2_H02301"
        sql &= ",tb2.H02302 as tb2_H02302"
        sql &= ",tb2.H02303 as tb2_H02303"
        sql &= ",tb2.H02304 as tb2_H02304"
        sql &= ",tb2.H02401 as tb2_H02401"
        sql &= ",tb2.H02402 as tb2_H02402"
        sql &= ",tb2.H02403 as tb2_H02403"
        sql &= ",tb2.H02404 as tb2_H02404"
        sql &= ",tb2.H02501 as tb2_H02501"
        sql &= ",tb2.H02502 as tb2_H02502"
        sql &= ",tb2.H02503 as tb2_H02503"
        sql &= ",tb2.H02504 as tb2_H02504"
        sql &= ",tb2.H02601 as tb2_H02601"
        sql &= ",tb2.H02602 as tb2_H02602"
        sql &= ",tb2.H02603 as tb2_H02603"
        sql &= ",tb2.H02604 as tb2_H02604"
        sql &= ",tb2.H05301 as tb2_H05301"
        sql &= ",tb2.H05302 as tb2_H05302"
        sql &= ",tb2.H05303 as tb2_H05303"
        sql &= ",tb2.H05304 as tb2_H05304"
        sql &= ",tb2.H05401 as tb2_H05401"
        sql &= ",tb2.H05402 as tb2_H05402"
        sql &= ",tb2.H05403 as tb2_H05403"
        sql &= ",tb2.H05404 as tb2_H05404"
        sql &= ",tb2.H05501 as tb2_H05501"
        sql &= ",tb2.H05502 as tb2_H05502"
        sql &= ",tb2.H05503 as tb2_H05503"
        sql &= ",tb2.H05504 as tb2_H05504"
        sql &= ",tb2.H05601 as tb2_H05601"
        sql &= ",tb2.H05602 as tb2_H05602"
        sql &= ",tb2.H05603 as tb2_H05603"
        sql &= ",tb2.H05604 as tb2_H05604"
        sql &= ",tb2.H05701 as tb2_H05701"
        sql &= ",tb2.H05702 as tb2_H05702"
        sql &= ",tb2.H05703 as tb2_H05703"
        sql &= ",tb2.H05704 as tb2_H05704"
        sql &= ",tb2.H05801 as tb2_H05801"
        sql &= ",tb2.H05802 as tb2_H05802"
        sql &= ",tb2.H05803 as tb2_H05803"
        sql &= ",tb2.H05804 as tb2_H05804"
        sql &= ",tb2.H05901 as tb2_H05901"
        sql &= ",tb2.H05902 as tb2_H05902"
        sql &= ",tb2.H05903 as tb2_H05903"
        sql &= ",tb2.H05904 as tb2_H05904"
        sql &= ",tb2.H06001 as tb2_H06001"
        sql &= ",tb2.H06002 as tb2_H06002"
        sql &= ",tb2.H06003 as tb2_H06003"
        sql &= ",tb2.H06004 as tb2_H06004"
        sql &= ",tb2.H06301 as tb2_H06301"
        sql &= ",tb2.H06302 as tb2_H06302"
        sql &= ",tb2.H06303 as tb2_H06303"
        sql &= ",tb2.H06304 as tb2_H06304"
        sql &= ",tb2.H06401 as tb2_H06401"
        sql &= ",tb2.H06402 as tb2_H06402"
        sql &= ",tb2.H06403 as tb2_H06403"
        sql &= ",tb2.H06404 as tb2_H06404"
        sql &= ",tb2.H06501 as tb2_H06501"
        sql &= ",tb2.H06502 as tb2_H06502"
        sql &= ",tb2.H06503 as tb2_H06503"
        sql &= ",tb2.H06504 as tb2_H06504"
        sql &= ",tb2.H06601 as tb2_H06601"
        sql &= ",tb2.H06602 as tb2_H06602"
        sql &= ",tb2.H06603 as tb2_H06603"
        sql &= ",tb2.H06604 as tb2_H06604"
        sql &= ",tb2.H023I as tb2_H023I"
        sql &= ",tb2.H024I as tb2_H024I"
        sql &= ",tb2.H025I as tb2_H025I"
        sql &= ",tb2.H026I as tb2_H026I"
        sql &= ",tb2.H053I as tb2_H053I"
        sql &= ",tb2.H054I as tb2_H054I"
        sql &= ",tb2.H055I as tb2_H055I"
        sql &= ",tb2.H056I as tb2_H056I"
        sql &= ",tb2.H057I as tb2_H057I"
        sql &= ",tb2.H058I as tb2_H058I"
        sql &= ",tb2.H059I as tb2_H059I"
        sql &= ",tb2.H060I as tb2_H060I"
        sql &= ",tb2.H063I as tb2_H063I"
        sql &= ",tb2.H064I as tb2_H064I"
        sql &= ",tb2.H065I as tb2_H065I"
        sql &= ",tb2.H066I as tb2_H066I"
        ' The tb3 block follows the same four-sub-column pattern for the H093 to H096, H113 to
        ' H116, H037 to H040 and H077 to H080 groups.
        sql &= ",tb3.H09301 as tb3_H09301"
        sql &= ",tb3.H09302 as tb3_H09302"
        sql &= ",tb3.H09303 as tb3_H09303"
        sql &= ",tb3.H09304 as tb3_H09304"
        sql &= ",tb3.H09401 as tb3_H09401"
        sql &= ",tb3.H09402 as tb3_H09402"
        sql &= ",tb3.H09403 as tb3_H09403"
        sql &= ",tb3.H09404 as tb3_H09404"
        sql &= ",tb3.H09501 as tb3_H09501"
        sql &= ",tb3.H09502 as tb3_H09502"
        sql &= ",tb3.H09503 as tb3_H09503"
        sql &= ",tb3.H09504 as tb3_H09504"
        sql &= ",tb3.H09601 as tb3_H09601"
        sql &= ",tb3.H09602 as tb3_H09602"
        sql &= ",tb3.H09603 as tb3_H09603"
        sql &= ",tb3.H09604 as tb3_H09604"
        sql &= ",tb3.H11301 as tb3_H11301"
        sql &= ",tb3.H11302 as tb3_H11302"
        sql &= ",tb3.H11303 as tb3_H11303"
        sql &= ",tb3.H11304 as tb3_H11304"
        sql &= ",tb3.H11401 as tb3_H11401"
        sql &= ",tb3.H11402 as tb3_H11402"
        sql &= ",tb3.H11403 as tb3_H11403"
        sql &= ",tb3.H11404 as tb3_H11404"
        sql &= ",tb3.H11501 as tb3_H11501"
        sql &= ",tb3.H11502 as tb3_H11502"
        sql &= ",tb3.H11503 as tb3_H11503"
        sql &= ",tb3.H11504 as tb3_H11504"
        sql &= ",tb3.H11601 as tb3_H11601"
        sql &= ",tb3.H11602 as tb3_H11602"
        sql &= ",tb3.H11603 as tb3_H11603"
        sql &= ",tb3.H11604 as tb3_H11604"
        sql &= ",tb3.H03701 as tb3_H03701"
        sql &= ",tb3.H03702 as tb3_H03702"
        sql &= ",tb3.H03703 as tb3_H03703"
        sql &= ",tb3.H03704 as tb3_H03704"
        sql &= ",tb3.H03801 as tb3_H03801"
        sql &= ",tb3.H03802 as tb3_H03802"
        sql &= ",tb3.H03803 as tb3_H03803"
        sql &= ",tb3.H03804 as tb3_H03804"
        sql &= ",tb3.H03901 as tb3_H03901"
        sql &= ",tb3.H03902 as tb3_H03902"
        sql &= ",tb3.H03903 as tb3_H03903"
        sql &= ",tb3.H03904 as tb3_H03904"
        sql &= ",tb3.H04001 as tb3_H04001"
        sql &= ",tb3.H04002 as tb3_H04002"
        sql &= ",tb3.H04003 as tb3_H04003"
        sql &= ",tb3.H04004 as tb3_H04004"
        sql &= ",tb3.H07701 as tb3_H07701"
        sql &= ",tb3.H07702 as tb3_H07702"
        sql &= ",tb3.H07703 as tb3_H07703"
        sql &= ",tb3.H07704 as tb3_H07704"
        sql &= ",tb3.H07801 as tb3_H07801"
        sql &= ",tb3.H07802 as tb3_H07802"
        sql &= ",tb3.H07803 as tb3_H07803"
        sql &= ",tb3.H07804 as tb3_H07804"
        sql &= ",tb3.H07901 as tb3_H07901"
        sql &= ",tb3.H07902 as tb3_H07902"
        sql &= ",tb3.H07903 as tb3_H07903"
        sql &= ",tb3.H07904 as tb3_H07904"
        sql &= ",tb3.H08001 as tb3_H08001"
        sql &= ",tb3.H08002 as tb3_H08002"
        sql &= ",tb3.H08003 as tb3_H08003"
        sql &= ",tb3.H08004 as tb3_H08004"
        sql &= ",tb3.H093I as tb3_H093I"
        sql &= ",tb3.H094I as tb3_H094I"
        sql &= ",tb3.H095I as tb3_H095I"
        sql &= ",tb3.H096I as tb3_H096I"
        sql &= ",tb3.H113I as tb3_H113I"
        sql &= ",tb3.H114I as tb3_H114I"
        sql &= ",tb3.H115I as tb3_H115I"
        sql &= ",tb3.H116I as tb3_H116I"
        sql &= ",tb3.H037I as tb3_H037I"
        sql &= ",tb3.H038I as tb3_H038I"
        sql &= ",tb3.H039I as tb3_H039I"
        sql &= ",tb3.H040I as tb3_H040I"
        sql &= ",tb3.H077I as tb3_H077I"
        sql &= ",tb3.H078I as tb3_H078I"
        sql &= ",tb3.H079I as tb3_H079I"
        sql &= ",tb3.H080I as tb3_H080I"
        ' 様式24HF01N is the driving table; its 年度 and 都道府県番号 are the columns the WHERE clause
        ' filters on.
        sql &= " from 様式24HF01N as tb1"

        ' Inner joins mean a tb1 row is processed only when both 様式24HF012N and 様式24HF013N have a
        ' row with the same three key values. A key missing from either joined table leaves that
        ' insurer's rows in all three tables untouched.
        sql &= " inner join 様式24HF012N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' If a joined table held more than one row for a key, the join would yield one result row
        ' per combination, and the loop would update each combination in turn.
        sql &= " inner join 様式24HF013N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' The year is quoted as text and the prefecture is inlined as a number. The two OR
        ' branches compare the literal gikbn1 against 0 and 1. For example, with gikbn1 = 1 the
        ' first branch becomes "( 1 = 0 and ...)", which is false, so only the SEL subquery
        ' decides. When 保険者マスタ has no row for TCD/HCD, the subquery yields NULL, the comparison is
        ' not true, and the insurer is skipped.
        sql &= "  where tb1.年度 =  " & "'" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " & " (" & _
               "( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
               "  or " & _
               " ( " & gikbn1.ToString & "= 1  and " & _
               "  (select SEL from 保険者マスタ where " & _
               " TCD = tb1.都道府県番号 " & _
               " and " & _
               " HCD = tb1.保険者番号)" & _
               "  = 1)" & _
               ") "

        Try
            ' The query text is handed to db.ExecuteSql2, and the result is held as an
            ' OdbcDataReader that is read forward only, row by row.
            my_dr = db.ExecuteSql2(sql)

            ' With no matching rows, the loop is skipped and the method still reaches rtn = True,
            ' so an empty selection counts as success with nothing updated.
            If my_dr.HasRows = True Then
                ' Each pass computes and writes all three tables for one joined key before the
                ' reader advances, so rows already handled stay updated if a later row throws.
                While my_dr.Read

                    ' These locals are declared inside the loop without initializers, so VB keeps
                    ' their values across passes. Each one is assigned before it is read on every
                    ' pass, so no stale value reaches an UPDATE.
                    Dim dt1 As Date
                    Dim d1_都道府県番号 As Decimal
                    Dim d1_保険者番号 As Decimal
                    Dim d1_H01101 As Decimal
                    Dim d1_H01102 As Decimal
                    Dim d1_H01103 As Decimal
                    Dim d1_H01104 As Decimal
                    Dim d1_H01201 As Decimal
                    Dim d1_H01202 As Decimal
                    Dim d1_H01203 As Decimal
                    Dim d1_H01204 As Decimal
                    Dim d1_H01301 As Decimal
                    Dim d1_H01302 As Decimal
                    Dim d1_H01303 As Decimal
                    Dim d1_H01304 As Decimal
                    Dim d1_H01401 As Decimal
                    Dim d1_H01402 As Decimal
                    Dim d1_H01403 As Decimal
                    Dim d1_H01404 As Decimal
                    Dim d1_H01501 As Decimal
                    Dim d1_H01502 As Decimal
                    Dim d1_H01503 As Decimal
                    Dim d1_H01504 As Decimal
                    Dim d1_H01601 As Decimal
                    Dim d1_H01602 As Decimal
                    Dim d1_H01603 As Decimal
                    Dim d1_H01604 As Decimal
                    Dim d1_H01701 As Decimal
                    Dim d1_H01702 As Decimal
                    Dim d1_H01703 As Decimal
                    Dim d1_H01704 As Decimal
                    Dim d1_H01801 As Decimal
                    Dim d1_H01802 As Decimal
                    Dim d1_H01803 As Decimal
                    Dim d1_H01804 As Decimal
                    Dim d1_H01901 As Decimal
                    Dim d1_H01902 As Decimal
                    Dim d1_H01903 As Decimal
                    Dim d1_H01904 As Decimal
                    Dim d1_H02001 As Decimal
                    Dim d1_H02002 As Decimal
                    Dim d1_H02003 As Decimal
                    Dim d1_H02004 As Decimal
                    Dim h02301 As Decimal
                    Dim h02302 As Decimal
                    Dim h02303 As Decimal
                    Dim h02304 As Decimal
                    Dim h02401 As Decimal
                    Dim h02402 As Decimal
                    Dim h02403 As Decimal
                    Dim h02404 As Decimal
                    Dim h02501 As Decimal
                    Dim h02502 As Decimal
                    Dim h02503 As Decimal
                    Dim h02504 As Decimal
                    Dim h02601 As Decimal
                    Dim h02602 As Decimal
                    Dim h02603 As Decimal
                    Dim h02604 As Decimal
                    Dim d3_H09301 As Decimal
                    Dim d3_H09302 As Decimal
                    Dim d3_H09303 As Decimal
                    Dim d3_H09304 As Decimal
                    Dim d3_H09401 As Decimal
                    Dim d3_H09402 As Decimal
                    Dim d3_H09403 As Decimal
                    Dim d3_H09404 As Decimal
                    Dim d3_H09501 As Decimal
                    Dim d3_H09502 As Decimal
                    Dim d3_H09503 As Decimal
                    Dim d3_H09504 As Decimal
                    Dim d3_H09601 As Decimal
                    Dim d3_H09602 As Decimal
                    Dim d3_H09603 As Decimal
                    Dim d3_H09604 As Decimal
                    Dim d3_H03701 As Decimal
                    Dim d3_H03702 As Decimal
                    Dim d3_H03703 As Decimal
                    Dim d3_H03704 As Decimal
                    Dim d3_H03801 As Decimal
                    Dim d3_H03802 As Decimal
                    Dim d3_H03803 As Decimal
                    Dim d3_H03804 As Decimal
                    Dim d3_H03901 As Decimal
                    Dim d3_H03902 As Decimal
                    Dim d3_H03903 As Decimal
                    Dim d3_H03904 As Decimal
                    Dim d3_H04001 As Decimal
                    Dim d3_H04002 As Decimal
                    Dim d3_H04003 As Decimal
                    Dim d3_H04004 As Decimal
                    Dim h05601 As Decimal
                    Dim h05602 As Decimal
                    Dim h05603 As Decimal
                    Dim h05604 As Decimal
                    Dim h05601_2 As Decimal
                    Dim h06001_2 As Decimal


                    ' dt1 is later concatenated into SQL text with &, so the year literal in every
                    ' lookup where-clause uses the current culture's default Date-to-string
                    ' format.
                    dt1 = my_dr.Item("tb1_年度")
                    ' The prefecture and insurer numbers are held as Decimal and concatenated
                    ' unquoted into the lookup where-clauses as numeric literals.
                    d1_都道府県番号 = my_dr.Item("tb1_都道府県番号")
                    d1_保険者番号 = my_dr.Item("tb1_保険者番号")

                    ' Each my_dr.Item value is converted implicitly to Decimal. A NULL column
                    ' comes back as DBNull, and that conversion throws, so a NULL in any of the
                    ' read columns ends the run through the Catch block.
                    d1_H01101 = my_dr.Item("tb1_H01101")
                    d1_H01102 = my_dr.Item("tb1_H01102")
                    d1_H01103 = my_dr.Item("tb1_H01103")
                    d1_H01104 = my_dr.Item("tb1_H01104")
                    d1_H01201 = my_dr.Item("tb1_H01201")
                    d1_H01202 = my_dr.Item("tb1_H01202")
                    d1_H01203 = my_dr.Item("tb1_H01203")
                    d1_H01204 = my_dr.Item("tb1_H01204")
                    d1_H01301 = my_dr.Item("tb1_H01301")
                    d1_H01302 = my_dr.Item("tb1_H01302")
                    d1_H01303 = my_dr.Item("tb1_H01303")
                    d1_H01304 = my_dr.Item("tb1_H01304")
                    d1_H01401 = my_dr.Item("tb1_H01401")
                    d1_H01402 = my_dr.Item("tb1_H01402")
                    d1_H01403 = my_dr.Item("tb1_H01403")
                    d1_H01404 = my_dr.Item("tb1_H01404")
                    d1_H01501 = my_dr.Item("tb1_H01501")
                    d1_H01502 = my_dr.Item("tb1_H01502")
                    d1_H01503 = my_dr.Item("tb1_H01503")
                    ' The H013, H014 and H015 groups read just above are the inputs to the H016
                    ' subtotal computed next.
                    d1_H01504 = my_dr.Item("tb1_H01504")

                    'H01601
                    d1_H01601 = d1_H01301 + d1_H01401 + d1_H01501
                    ' With the line above, each H016 sub-column is the sum of the same-numbered
                    ' sub-columns of H013, H014 and H015. For example, H01302 = 10, H01402 = 4 and
                    ' H01502 = 1 give H01602 = 15. These computed values, not the stored H016
                    ' columns, are written back and summed into H016I.
                    d1_H01602 = d1_H01302 + d1_H01402 + d1_H01502
                    d1_H01603 = d1_H01303 + d1_H01403 + d1_H01503
                    d1_H01604 = d1_H01304 + d1_H01404 + d1_H01504

                    ' The tb2 reads for the H023, H024 and H025 groups feed the H026 subtotals
                    ' below.
                    h02301 = my_dr.Item("tb2_H02301")
                    h02302 = my_dr.Item("tb2_H02302")
                    h02303 = my_dr.Item("tb2_H02303")
                    h02304 = my_dr.Item("tb2_H02304")
                    h02401 = my_dr.Item("tb2_H02401")
                    h02402 = my_dr.Item("tb2_H02402")
                    h02403 = my_dr.Item("tb2_H02403")
                    h02404 = my_dr.Item("tb2_H02404")
                    h02501 = my_dr.Item("tb2_H02501")
                    h02502 = my_dr.Item("tb2_H02502")
                    h02503 = my_dr.Item("tb2_H02503")
                    h02504 = my_dr.Item("tb2_H02504")
                    'H02601
                    h02601 = h02301 + h02401 + h02501
                    ' Like the line above, each H026 sub-column is the sum of H023 + H024 + H025
                    ' for the same sub-column number, using only this row's tb2 values.
                    h02602 = h02302 + h02402 + h02502
                    h02603 = h02303 + h02403 + h02503
                    h02604 = h02304 + h02404 + h02504

                    ' The tb3 reads for the H093, H094 and H095 groups feed the H096 subtotals.
                    d3_H09301 = my_dr.Item("tb3_H09301")
                    d3_H09302 = my_dr.Item("tb3_H09302")
                    d3_H09303 = my_dr.Item("tb3_H09303")
                    d3_H09304 = my_dr.Item("tb3_H09304")
                    d3_H09401 = my_dr.Item("tb3_H09401")
                    d3_H09402 = my_dr.Item("tb3_H09402")
                    d3_H09403 = my_dr.Item("tb3_H09403")
                    d3_H09404 = my_dr.Item("tb3_H09404")
                    d3_H09501 = my_dr.Item("tb3_H09501")
                    d3_H09502 = my_dr.Item("tb3_H09502")
                    d3_H09503 = my_dr.Item("tb3_H09503")
                    d3_H09504 = my_dr.Item("tb3_H09504")
                    'H09601
                    d3_H09601 = d3_H09301 + d3_H09401 + d3_H09501
                    ' Each H096 sub-column is built the same way as the line above: the matching
                    ' H093 + H094 + H095 values, written later to 様式24HF013N.
                    d3_H09602 = d3_H09302 + d3_H09402 + d3_H09502
                    d3_H09603 = d3_H09303 + d3_H09403 + d3_H09503
                    d3_H09604 = d3_H09304 + d3_H09404 + d3_H09504

                    ' The H017, H018 and H019 groups are read here, after the other subtotals.
                    ' Only the order of reads changes; the H020 sums below use this row's values.
                    d1_H01701 = my_dr.Item("tb1_H01701")
                    d1_H01702 = my_dr.Item("tb1_H01702")
                    d1_H01703 = my_dr.Item("tb1_H01703")
                    d1_H01704 = my_dr.Item("tb1_H01704")
                    d1_H01801 = my_dr.Item("tb1_H01801")
                    d1_H01802 = my_dr.Item("tb1_H01802")
                    d1_H01803 = my_dr.Item("tb1_H01803")
                    d1_H01804 = my_dr.Item("tb1_H01804")
                    d1_H01901 = my_dr.Item("tb1_H01901")
                    d1_H01902 = my_dr.Item("tb1_H01902")
                    d1_H01903 = my_dr.Item("tb1_H01903")
                    d1_H01904 = my_dr.Item("tb1_H01904")
                    'H02001
                    d1_H02001 = d1_H01701 + d1_H01801 + d1_H01901
                    ' Each H020 sub-column is the sum of the matching H017 + H018 + H019
                    ' sub-columns, written to tb1 and summed again into H020I.
                    d1_H02002 = d1_H01702 + d1_H01802 + d1_H01902
                    d1_H02003 = d1_H01703 + d1_H01803 + d1_H01903
                    d1_H02004 = d1_H01704 + d1_H01804 + d1_H01904

                    ' The tb3 H037, H038 and H039 groups feed the H040 subtotals.
                    d3_H03701 = my_dr.Item("tb3_H03701")
                    d3_H03702 = my_dr.Item("tb3_H03702")
                    d3_H03703 = my_dr.Item("tb3_H03703")
                    d3_H03704 = my_dr.Item("tb3_H03704")
                    d3_H03801 = my_dr.Item("tb3_H03801")
                    d3_H03802 = my_dr.Item("tb3_H03802")
                    d3_H03803 = my_dr.Item("tb3_H03803")
                    d3_H03804 = my_dr.Item("tb3_H03804")
                    d3_H03901 = my_dr.Item("tb3_H03901")
                    d3_H03902 = my_dr.Item("tb3_H03902")
                    d3_H03903 = my_dr.Item("tb3_H03903")
                    d3_H03904 = my_dr.Item("tb3_H03904")
                    'H04001
                    d3_H04001 = d3_H03701 + d3_H03801 + d3_H03901
                    ' Each H040 sub-column is the sum of the matching H037 + H038 + H039 values;
                    ' the sum is written to tb3 and totalled into H040I.
                    d3_H04002 = d3_H03702 + d3_H03802 + d3_H03902
                    d3_H04003 = d3_H03703 + d3_H03803 + d3_H03903
                    d3_H04004 = d3_H03704 + d3_H03804 + d3_H03904

                    ' Refer2 is given a table name, an arithmetic expression over that table's
                    ' columns, and a where-clause for this row's key. The four numerators come
                    ' from 様式24HF02N, a table not touched by this method, so the ratios do not
                    ' depend on the UPDATEs issued below.
                    h05601 = Refer2("様式24HF02N", "H05601+H06601+H05701", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    h05602 = Refer2("様式24HF02N", "H05602+H06602+H05702", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    h05603 = Refer2("様式24HF02N", "H05603+H06603+H05703", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    h05604 = Refer2("様式24HF02N", "H05604+H06604+H05704", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    ' The four denominators extend the numerator expression with the 058 and 059
                    ' columns and subtract the 060 column, one per sub-column number. Each feeds
                    ' the matching percentage below.
                    h05601_2 = Refer2("様式24HF02N", "H05601+H06601+H05701+H05801+H05901-H06001", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    h06001_2 = Refer2("様式24HF02N", "H05602+H06602+H05702+H05802+H05902-H06002", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    ' These two denominators are declared here, mid-loop, rather than with the
                    ' others; they pair with h05603 and h05604.
                    Dim h06301_2 As Decimal
                    Dim h06401_2 As Decimal
                    h06301_2 = Refer2("様式24HF02N", "H05603+H06603+H05703+H05803+H05903-H06003", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    h06401_2 = Refer2("様式24HF02N", "H05604+H06604+H05704+H05804+H05904-H06004", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    'H02201
                    Dim h02202 As Decimal
                    ' The percentage is numerator over denominator times 100, rounded to a whole
                    ' number with halves rounded away from zero. For example, 1 / 8 * 100 = 12.5
                    ' becomes 13. A zero denominator sets the result to 0 instead of dividing.
                    If h05601_2 = 0 Then
                        h02202 = 0
                    Else
                        h02202 = Math.Round((h05601 / h05601_2 * 100), 0, MidpointRounding.AwayFromZero)
                    End If
                    'H02202
                    Dim h02203 As Decimal
                    ' Same rule for sub-column 02. The variable names sit one step ahead of their
                    ' target columns: h02203 is written to H02202.
                    If h06001_2 = 0 Then
                        h02203 = 0
                    Else
                        h02203 = Math.Round((h05602 / h06001_2 * 100), 0, MidpointRounding.AwayFromZero)
                    End If
                    'H02203
                    Dim h02204 As Decimal
                    ' Same rule for sub-column 03; h02204 is written to H02203.
                    If h06301_2 = 0 Then
                        h02204 = 0
                    Else
                        h02204 = Math.Round((h05603 / h06301_2 * 100), 0, MidpointRounding.AwayFromZero)
                    End If
                    'H02204
                    Dim h02205 As Decimal
                    ' Same rule for sub-column 04; h02205 is written to H02204.
                    If h06401_2 = 0 Then
                        h02205 = 0
                    Else
                        h02205 = Math.Round((h05604 / h06401_2 * 100), 0, MidpointRounding.AwayFromZero)
                    End If


                    ' These tb2 values feed the subtotal variables below, whose names do not match
                    ' the columns they are written to.
                    Dim h05301 As Decimal
                    Dim h05302 As Decimal
                    Dim h05303 As Decimal
                    Dim h05304 As Decimal
                    Dim h05401 As Decimal
                    Dim h05402 As Decimal
                    Dim h05403 As Decimal
                    Dim h05404 As Decimal
                    Dim h05501 As Decimal
                    Dim h05502 As Decimal
                    Dim h05503 As Decimal
                    Dim h05504 As Decimal
                    Dim h06301 As Decimal
                    Dim h06302 As Decimal
                    Dim h06303 As Decimal
                    Dim h06304 As Decimal
                    Dim h06401 As Decimal
                    Dim h06402 As Decimal
                    Dim h06403 As Decimal
                    Dim h06404 As Decimal
                    Dim h06501 As Decimal
                    Dim h06502 As Decimal
                    Dim h06503 As Decimal
                    Dim h06504 As Decimal
                    ' The H053, H054 and H055 groups are read from the joined tb2 row; their sums
                    ' go into the h11601 to h11604 variables.
                    h05301 = my_dr.Item("tb2_H05301")
                    h05302 = my_dr.Item("tb2_H05302")
                    h05303 = my_dr.Item("tb2_H05303")
                    h05304 = my_dr.Item("tb2_H05304")
                    h05401 = my_dr.Item("tb2_H05401")
                    h05402 = my_dr.Item("tb2_H05402")
                    h05403 = my_dr.Item("tb2_H05403")
                    h05404 = my_dr.Item("tb2_H05404")
                    h05501 = my_dr.Item("tb2_H05501")
                    h05502 = my_dr.Item("tb2_H05502")
                    h05503 = my_dr.Item("tb2_H05503")
                    h05504 = my_dr.Item("tb2_H05504")
                    'H05601
                    Dim h11601 As Decimal
                    Dim h11602 As Decimal
                    Dim h11603 As Decimal
                    Dim h11604 As Decimal
                    ' h11601 to h11604 hold H053 + H054 + H055 per sub-column. Despite their
                    ' names, they are written to 様式24HF012N columns H05601 to H05604 and summed
                    ' into H056I, not into any H116 column.
                    h11601 = h05301 + h05401 + h05501
                    h11602 = h05302 + h05402 + h05502
                    h11603 = h05303 + h05403 + h05503
                    h11604 = h05304 + h05404 + h05504
                    ' The H063, H064 and H065 groups are read next; their sums go into the h04001
                    ' to h04004 variables.
                    h06301 = my_dr.Item("tb2_H06301")
                    h06302 = my_dr.Item("tb2_H06302")
                    h06303 = my_dr.Item("tb2_H06303")
                    h06304 = my_dr.Item("tb2_H06304")
                    h06401 = my_dr.Item("tb2_H06401")
                    h06402 = my_dr.Item("tb2_H06402")
                    h06403 = my_dr.Item("tb2_H06403")
                    h06404 = my_dr.Item("tb2_H06404")
                    h06501 = my_dr.Item("tb2_H06501")
                    h06502 = my_dr.Item("tb2_H06502")
                    h06503 = my_dr.Item("tb2_H06503")
                    h06504 = my_dr.Item("tb2_H06504")
                    'H06601
                    Dim h04001 As Decimal
                    Dim h04002 As Decimal
                    Dim h04003 As Decimal
                    Dim h04004 As Decimal
                    ' h04001 to h04004 hold H063 + H064 + H065 per sub-column and are written to
                    ' 様式24HF012N columns H06601 to H06604. These are separate from the tb3 H040
                    ' values held in d3_H04001 to d3_H04004.
                    h04001 = h06301 + h06401 + h06501
                    h04002 = h06302 + h06402 + h06502
                    h04003 = h06303 + h06403 + h06503
                    h04004 = h06304 + h06404 + h06504

                    ' The tb3 H113, H114 and H115 groups feed the H116 subtotals.
                    Dim d3_H11301 As Decimal
                    Dim d3_H11302 As Decimal
                    Dim d3_H11303 As Decimal
                    Dim d3_H11304 As Decimal
                    Dim d3_H11401 As Decimal
                    Dim d3_H11402 As Decimal
                    Dim d3_H11403 As Decimal
                    Dim d3_H11404 As Decimal
                    Dim d3_H11501 As Decimal
                    Dim d3_H11502 As Decimal
                    Dim d3_H11503 As Decimal
                    Dim d3_H11504 As Decimal
                    Dim d3_H11601 As Decimal
                    Dim d3_H11602 As Decimal
                    Dim d3_H11603 As Decimal
                    Dim d3_H11604 As Decimal
                    d3_H11301 = my_dr.Item("tb3_H11301")
                    d3_H11302 = my_dr.Item("tb3_H11302")
                    d3_H11303 = my_dr.Item("tb3_H11303")
                    d3_H11304 = my_dr.Item("tb3_H11304")
                    d3_H11401 = my_dr.Item("tb3_H11401")
                    d3_H11402 = my_dr.Item("tb3_H11402")
                    d3_H11403 = my_dr.Item("tb3_H11403")
                    d3_H11404 = my_dr.Item("tb3_H11404")
                    d3_H11501 = my_dr.Item("tb3_H11501")
                    d3_H11502 = my_dr.Item("tb3_H11502")
                    d3_H11503 = my_dr.Item("tb3_H11503")
                    d3_H11504 = my_dr.Item("tb3_H11504")
                    'H11601
                    d3_H11601 = d3_H11301 + d3_H11401 + d3_H11501
                    ' Like the line above, each H116 sub-column is the sum of the matching H113 +
                    ' H114 + H115 values, written to 様式24HF013N and totalled into H116I.
                    d3_H11602 = d3_H11302 + d3_H11402 + d3_H11502
                    d3_H11603 = d3_H11303 + d3_H11403 + d3_H11503
                    d3_H11604 = d3_H11304 + d3_H11404 + d3_H11504

                    ' The tb2 H057, H058 and H059 groups are read here; H057I, H058I and H059I are
                    ' later summed directly from these variables.
                    Dim d2_H05701 As Decimal
                    Dim d2_H05702 As Decimal
                    Dim d2_H05703 As Decimal
                    Dim d2_H05704 As Decimal
                    Dim d2_H05801 As Decimal
                    Dim d2_H05802 As Decimal
                    Dim d2_H05803 As Decimal
                    Dim d2_H05804 As Decimal
                    Dim d2_H05901 As Decimal
                    Dim d2_H05902 As Decimal
                    Dim d2_H05903 As Decimal
                    Dim d2_H05904 As Decimal
                    d2_H05701 = my_dr.Item("tb2_H05701")
                    d2_H05702 = my_dr.Item("tb2_H05702")
                    d2_H05703 = my_dr.Item("tb2_H05703")
                    d2_H05704 = my_dr.Item("tb2_H05704")
                    d2_H05801 = my_dr.Item("tb2_H05801")
                    d2_H05802 = my_dr.Item("tb2_H05802")
                    d2_H05803 = my_dr.Item("tb2_H05803")
                    d2_H05804 = my_dr.Item("tb2_H05804")
                    d2_H05901 = my_dr.Item("tb2_H05901")
                    d2_H05902 = my_dr.Item("tb2_H05902")
                    d2_H05903 = my_dr.Item("tb2_H05903")
                    d2_H05904 = my_dr.Item("tb2_H05904")
                    'H06001

                    Dim h08001_2 As Decimal
                    Dim h08001_3 As Decimal
                    Dim h08001_4 As Decimal
                    Dim h08001_5 As Decimal

                    ' h08001_2 to h08001_5 hold H057 + H058 + H059 per sub-column. They are
                    ' written to 様式24HF012N columns H06001 to H06004, and their four-way sum
                    ' becomes H060I. For example, 3 + 2 + 1 gives H06001 = 6.
                    h08001_2 = d2_H05701 + d2_H05801 + d2_H05901
                    h08001_3 = d2_H05702 + d2_H05802 + d2_H05902
                    h08001_4 = d2_H05703 + d2_H05803 + d2_H05903
                    h08001_5 = d2_H05704 + d2_H05804 + d2_H05904

                    ' The tb3 H077, H078 and H079 groups feed the H080 subtotals.
                    Dim d3_H07701 As Decimal
                    Dim d3_H07702 As Decimal
                    Dim d3_H07703 As Decimal
                    Dim d3_H07704 As Decimal
                    Dim d3_H07801 As Decimal
                    Dim d3_H07802 As Decimal
                    Dim d3_H07803 As Decimal
                    Dim d3_H07804 As Decimal
                    Dim d3_H07901 As Decimal
                    Dim d3_H07902 As Decimal
                    Dim d3_H07903 As Decimal
                    Dim d3_H07904 As Decimal
                    Dim d3_H08001 As Decimal
                    Dim d3_H08002 As Decimal
                    Dim d3_H08003 As Decimal
                    Dim d3_H08004 As Decimal
                    d3_H07701 = my_dr.Item("tb3_H07701")
                    d3_H07702 = my_dr.Item("tb3_H07702")
                    d3_H07703 = my_dr.Item("tb3_H07703")
                    d3_H07704 = my_dr.Item("tb3_H07704")
                    d3_H07801 = my_dr.Item("tb3_H07801")
                    d3_H07802 = my_dr.Item("tb3_H07802")
                    d3_H07803 = my_dr.Item("tb3_H07803")
                    d3_H07804 = my_dr.Item("tb3_H07804")
                    d3_H07901 = my_dr.Item("tb3_H07901")
                    d3_H07902 = my_dr.Item("tb3_H07902")
                    d3_H07903 = my_dr.Item("tb3_H07903")
                    d3_H07904 = my_dr.Item("tb3_H07904")
                    'H08001
                    d3_H08001 = d3_H07701 + d3_H07801 + d3_H07901
                    ' Like the line above, each H080 sub-column is the sum of the matching H077 +
                    ' H078 + H079 values, written to 様式24HF013N and totalled into H080I.
                    d3_H08002 = d3_H07702 + d3_H07802 + d3_H07902
                    d3_H08003 = d3_H07703 + d3_H07803 + d3_H07903
                    d3_H08004 = d3_H07704 + d3_H07804 + d3_H07904

                    Dim h08001 As Decimal
                    Dim h08002 As Decimal
                    ' The H022I numerator adds the same expression evaluated against 様式24HF02 and
                    ' against 様式24HF02N for this key. Both tables are queried through Refer2 with
                    ' an identical where-clause.
                    h08001 = Refer2("様式24HF02", "H056I+H066I+H057I", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") + _
                       Refer2("様式24HF02N", "H056I+H066I+H057I", _
                              "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")
                    ' The H022I denominator likewise sums the expression over both tables. It
                    ' extends the numerator with the 058I and 059I columns and subtracts the 060I
                    ' column.
                    h08002 = Refer2("様式24HF02", "H056I+H066I+H057I+H058I+H059I-H060I", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") + _
                       Refer2("様式24HF02N", "H056I+H066I+H057I+H058I+H059I-H060I", _
                              "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "")

                    'H022I
                    Dim 保険者負担率_h22_precia As Decimal
                    ' Same percentage rule as the sub-column ratios: a zero denominator yields 0,
                    ' and otherwise the value is rounded to a whole number with halves away from
                    ' zero. For example, 45 / 60 * 100 = 75.
                    If h08002 = 0 Then
                        保険者負担率_h22_precia = 0
                    Else
                        保険者負担率_h22_precia = Math.Round(h08001 / h08002 * 100, 0, MidpointRounding.AwayFromZero)
                    End If

                    ' The first UPDATE targets 様式24HF01N. Every value is concatenated into the
                    ' statement text, so Decimals appear in their current-culture string form.
                    Dim sqlUpdate As String
                    sqlUpdate = "UPDATE 様式24HF01N SET "
                    ' H01001 to H01004 are copied from 様式24HF02N through Refer and written inside
                    ' single quotes, so they are stored as text literals whatever Refer returns.
                    sqlUpdate &= " H01001 =  " & "'" & Refer("様式24HF02N", "H01001", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") & "'"
                    sqlUpdate &= ",H01002 =  " & "'" & Refer("様式24HF02N", "H01002", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") & "'"
                    sqlUpdate &= ",H01003 =  " & "'" & Refer("様式24HF02N", "H01003", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") & "'"
                    sqlUpdate &= ",H01004 =  " & "'" & Refer("様式24HF02N", "H01004", _
                                   "年度 = '" & dt1 & "' And 都道府県番号 = " & d1_都道府県番号 & " And 保険者番号 = " & d1_保険者番号, "") & "'"

                    ' The computed subtotals, not the stored ones, are written back, so re-running
                    ' the method gives the same H016 and H020 values for unchanged inputs.
                    sqlUpdate &= ",H01601 =  " & d1_H01601
                    sqlUpdate &= ",H01602 =  " & d1_H01602
                    sqlUpdate &= ",H01603 =  " & d1_H01603
                    sqlUpdate &= ",H01604 =  " & d1_H01604

                    sqlUpdate &= ",H02001 =  " & d1_H02001
                    sqlUpdate &= ",H02002 =  " & d1_H02002
                    sqlUpdate &= ",H02003 =  " & d1_H02003
                    sqlUpdate &= ",H02004 =  " & d1_H02004

                    ' The four percentages go into H02201 to H02204, using the offset-named
                    ' variables computed above.
                    sqlUpdate &= ",H02201 =  " & h02202
                    sqlUpdate &= ",H02202 =  " & h02203
                    sqlUpdate &= ",H02203 =  " & h02204
                    sqlUpdate &= ",H02204 =  " & h02205

                    sqlUpdate &= ",H011I =  " & d1_H01101 + d1_H01102 + d1_H01103 + d1_H01104
                    sqlUpdate &= ",H012I =  " & d1_H01201 + d1_H01202 + d1_H01203 + d1_H01204
                    sqlUpdate &= ",H013I =  " & d1_H01301 + d1_H01302 + d1_H01303 + d1_H01304
                    sqlUpdate &= ",H014I =  " & d1_H01401 + d1_H01402 + d1_H01403 + d1_H01404
                    sqlUpdate &= ",H015I =  " & d1_H01501 + d1_H01502 + d1_H01503 + d1_H01504
                    ' H016I and H020I are summed from the recomputed subtotals, so they stay
                    ' consistent with the H016 and H020 values written in this same statement.
                    sqlUpdate &= ",H016I =  " & d1_H01601 + d1_H01602 + d1_H01603 + d1_H01604
                    sqlUpdate &= ",H017I =  " & d1_H01701 + d1_H01702 + d1_H01703 + d1_H01704
                    sqlUpdate &= ",H018I =  " & d1_H01801 + d1_H01802 + d1_H01803 + d1_H01804
                    sqlUpdate &= ",H019I =  " & d1_H01901 + d1_H01902 + d1_H01903 + d1_H01904
                    sqlUpdate &= ",H020I =  " & d1_H02001 + d1_H02002 + d1_H02003 + d1_H02004

                    ' H022I receives the rounded percentage derived from the two-table sums above.
                    sqlUpdate &= ",H022I =  " & 保険者負担率_h22_precia

                    ' 省令8条 is copied as quoted text from column 基盤 of 算定省令, which is keyed by
                    ' NENDO, TCD and HCD instead of the 年度 and number columns used elsewhere.
                    sqlUpdate &= ",省令8条 =  " & "'" & Refer("算定省令", "基盤", _
                                   "NENDO = '" & dt1 & "' And TCD = " & d1_都道府県番号 & " And HCD = " & d1_保険者番号, "") & "'"

                    ' PKSEQ from the joined row pins the UPDATE to exactly the tb1 row that
                    ' produced these values.
                    sqlUpdate += " where PKSEQ = " & my_dr("tb1_PKSEQ") & ";"

                    ' The tb1 statement is handed to db.ExecuteSql before the tb2 and tb3
                    ' statements are built; an exception here skips the other two for this row.
                    db.ExecuteSql(sqlUpdate)

                    ' The second UPDATE targets 様式24HF012N and writes the four subtotal groups
                    ' computed from tb2 values.
                    sqlUpdate = "UPDATE 様式24HF012N SET "
                    ' The H026 subtotals are written first, followed by the H056 and H066 values,
                    ' whose source variables are named h11601 and h04001 respectively.
                    sqlUpdate &= " H02601 =  " & h02601
                    sqlUpdate &= ",H02602 =  " & h02602
                    sqlUpdate &= ",H02603 =  " & h02603
                    sqlUpdate &= ",H02604 =  " & h02604
                    sqlUpdate &= ",H05601 =  " & h11601
                    sqlUpdate &= ",H05602 =  " & h11602
                    sqlUpdate &= ",H05603 =  " & h11603
                    sqlUpdate &= ",H05604 =  " & h11604
                    sqlUpdate &= ",H06601 =  " & h04001
                    sqlUpdate &= ",H06602 =  " & h04002
                    sqlUpdate &= ",H06603 =  " & h04003
                    sqlUpdate &= ",H06604 =  " & h04004
                    ' H06001 to H06004 come from the H057 + H058 + H059 sums.
                    sqlUpdate &= ",H06001 =  " & h08001_2
                    sqlUpdate &= ",H06002 =  " & h08001_3
                    sqlUpdate &= ",H06003 =  " & h08001_4
                    sqlUpdate &= ",H06004 =  " & h08001_5

                    ' H026I is summed from the computed H026 values rather than from the stored
                    ' columns.
                    sqlUpdate &= ",H023I =  " & h02301 + h02302 + h02303 + h02304
                    sqlUpdate &= ",H024I =  " & h02401 + h02402 + h02403 + h02404
                    sqlUpdate &= ",H025I =  " & h02501 + h02502 + h02503 + h02504
                    sqlUpdate &= ",H026I =  " & h02601 + h02602 + h02603 + h02604
                    sqlUpdate &= ",H053I =  " & h05301 + h05302 + h05303 + h05304
                    sqlUpdate &= ",H054I =  " & h05401 + h05402 + h05403 + h05404
                    sqlUpdate &= ",H055I =  " & h05501 + h05502 + h05503 + h05504
                    ' H056I and H066I are totals of the computed subtotals, so they match the
                    ' H05601 to H05604 and H06601 to H06604 values set in this statement.
                    sqlUpdate &= ",H056I =  " & h11601 + h11602 + h11603 + h11604
                    sqlUpdate &= ",H063I =  " & h06301 + h06302 + h06303 + h06304
                    sqlUpdate &= ",H064I =  " & h06401 + h06402 + h06403 + h06404
                    sqlUpdate &= ",H065I =  " & h06501 + h06502 + h06503 + h06504
                    sqlUpdate &= ",H066I =  " & h04001 + h04002 + h04003 + h04004
                    sqlUpdate &= ",H057I =  " & d2_H05701 + d2_H05702 + d2_H05703 + d2_H05704
                    sqlUpdate &= ",H058I =  " & d2_H05801 + d2_H05802 + d2_H05803 + d2_H05804
                    sqlUpdate &= ",H059I =  " & d2_H05901 + d2_H05902 + d2_H05903 + d2_H05904
                    ' H060I is the total of the four H060 subtotals written just above.
                    sqlUpdate &= ",H060I =  " & h08001_2 + h08001_3 + h08001_4 + h08001_5


                    ' The tb2 row is addressed by its own PKSEQ from the join, not by the key
                    ' columns.
                    sqlUpdate += " where PKSEQ = " & my_dr("tb2_PKSEQ") & ";"

                    db.ExecuteSql(sqlUpdate)

                    ' The third UPDATE targets 様式24HF013N with the four subtotal groups computed
                    ' from tb3 values.
                    sqlUpdate = "UPDATE 様式24HF013N SET "
                    sqlUpdate &= " H09601 =  " & d3_H09601
                    sqlUpdate &= ",H09602 =  " & d3_H09602
                    sqlUpdate &= ",H09603 =  " & d3_H09603
                    sqlUpdate &= ",H09604 =  " & d3_H09604
                    sqlUpdate &= ",H11601 =  " & d3_H11601
                    sqlUpdate &= ",H11602 =  " & d3_H11602
                    sqlUpdate &= ",H11603 =  " & d3_H11603
                    sqlUpdate &= ",H11604 =  " & d3_H11604
                    sqlUpdate &= ",H04001 =  " & d3_H04001
                    sqlUpdate &= ",H04002 =  " & d3_H04002
                    sqlUpdate &= ",H04003 =  " & d3_H04003
                    sqlUpdate &= ",H04004 =  " & d3_H04004
                    sqlUpdate &= ",H08001 =  " & d3_H08001
                    sqlUpdate &= ",H08002 =  " & d3_H08002
                    sqlUpdate &= ",H08003 =  " & d3_H08003
                    sqlUpdate &= ",H08004 =  " & d3_H08004

                    sqlUpdate &= ",H093I =  " & d3_H09301 + d3_H09302 + d3_H09303 + d3_H09304
                    sqlUpdate &= ",H094I =  " & d3_H09401 + d3_H09402 + d3_H09403 + d3_H09404
                    sqlUpdate &= ",H095I =  " & d3_H09501 + d3_H09502 + d3_H09503 + d3_H09504
                    sqlUpdate &= ",H096I =  " & d3_H09601 + d3_H09602 + d3_H09603 + d3_H09604
                    sqlUpdate &= ",H113I =  " & d3_H11301 + d3_H11302 + d3_H11303 + d3_H11304
                    sqlUpdate &= ",H114I =  " & d3_H11401 + d3_H11402 + d3_H11403 + d3_H11404
                    sqlUpdate &= ",H115I =  " & d3_H11501 + d3_H11502 + d3_H11503 + d3_H11504
                    sqlUpdate &= ",H116I =  " & d3_H11601 + d3_H11602 + d3_H11603 + d3_H11604
                    sqlUpdate &= ",H037I =  " & d3_H03701 + d3_H03702 + d3_H03703 + d3_H03704
                    sqlUpdate &= ",H038I =  " & d3_H03801 + d3_H03802 + d3_H03803 + d3_H03804
                    sqlUpdate &= ",H039I =  " & d3_H03901 + d3_H03902 + d3_H03903 + d3_H03904
                    ' The d3_H040 values summed here come from tb3, not from the h04001 variables
                    ' used in the 様式24HF012N update.
                    sqlUpdate &= ",H040I =  " & d3_H04001 + d3_H04002 + d3_H04003 + d3_H04004
                    sqlUpdate &= ",H077I =  " & d3_H07701 + d3_H07702 + d3_H07703 + d3_H07704
                    sqlUpdate &= ",H078I =  " & d3_H07801 + d3_H07802 + d3_H07803 + d3_H07804
                    sqlUpdate &= ",H079I =  " & d3_H07901 + d3_H07902 + d3_H07903 + d3_H07904
                    sqlUpdate &= ",H080I =  " & d3_H08001 + d3_H08002 + d3_H08003 + d3_H08004

                    ' The tb3 row is addressed by its own PKSEQ from the joined result.
                    sqlUpdate += " where PKSEQ = " & my_dr("tb3_PKSEQ") & ";"

                    ' After the third statement is handed to db.ExecuteSql, the loop moves to the
                    ' next joined row.
                    db.ExecuteSql(sqlUpdate)


                End While

            End If

            ' Reached after the last row, or immediately when the query returned none.
            rtn = True

        Catch ex As Exception
            ' Any failure, such as a DBNull conversion or a failed statement, is rethrown with the
            ' method name prefixed and the original exception kept as InnerException. The Return
            ' below therefore always yields True.
            Throw New Exception("基024F1続更 " & ex.Message, ex)
        Finally
            ' The reader can still be Nothing here when the query call itself threw before
            ' assigning it.
            If my_dr IsNot Nothing Then
                my_dr.Dispose()
            End If
        End Try

        ' Always True on this path; a failed run leaves by the rethrow in the Catch block instead.
        Return rtn

    End Function
End Class
