' Recomputes the derived subtotals, ratios and per-group totals of the three linked tables
' 様式22HF1N, 様式22HF12N and 様式22HF13N, either for one insurer or for every insurer flagged in
' 保険者マスタ, and writes them back. 基022F1続更 runs one three-way join keyed on 年度, 都道府県番号 and 保険者番号 and
' reads each joined row. For each row it adds source columns into subtotal groups, pulls ratio
' inputs from 様式22HF2N, 様式22HF2 and 算定省令 through Refer and Refer2, and issues one UPDATE per table
' keyed by that table's PKSEQ. The class members gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, db and cm
' are read here but never set. Within a row, each subtotal is computed before the total that
' includes it.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsKousin

    ' 様式22HF1続更
    Public Function 基022F1続更(ByVal gikbn1 As Integer) As Boolean

        ' myReader starts as Nothing so the Finally block can tell whether ExecuteSql2 ever
        ' returned a reader. The result starts as False, but the method only ever ends by setting
        ' True or by rethrowing from the Catch, so callers never actually receive False.
        Dim myReader As OdbcDataReader = Nothing
        基022F1続更 = False

        ' Every selected column is aliased with its table prefix (tb1_, tb2_, tb3_). This lets the
        ' reader tell apart same-named columns such as PKSEQ that exist in all three tables. The
        ' loop reads values only through these aliases, so renaming an alias here needs the same
        ' change in the matching myReader(...) lookup.
        Dim strSQL As String = "select "
        ' PKSEQ is selected from each table so that each UPDATE later targets the row that
        ' supplied its inputs, rather than matching again on the three key columns.
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        strSQL += ",tb3.PKSEQ as tb3_PKSEQ"
        ' The key columns of tb1 are read back per row to build the filters for the Refer and
        ' Refer2 lookups of the same insurer.
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb1.H01101 as tb1_H01101"
        strSQL += ",tb1.H01102 as tb1_H01102"
        strSQL += ",tb1.H01103 as tb1_H01103"
        strSQL += ",tb1.H01104 as tb1_H01104"
        strSQL += ",tb1.H01201 as tb1_H01201"
        strSQL += ",tb1.H01202 as tb1_H01202"
        strSQL += ",tb1.H01203 as tb1_H01203"
        strSQL += ",tb1.H01204 as tb1_H01204"
        strSQL += ",tb1.H01301 as tb1_H01301"
        strSQL += ",tb1.H01302 as tb1_H01302"
        strSQL += ",tb1.H01303 as tb1_H01303"
        strSQL += ",tb1.H01304 as tb1_H01304"
        strSQL += ",tb1.H01401 as tb1_H01401"
        strSQL += ",tb1.H01402 as tb1_H01402"
        strSQL += ",tb1.H01403 as tb1_H01403"
        strSQL += ",tb1.H01404 as tb1_H01404"
        strSQL += ",tb1.H01501 as tb1_H01501"
        strSQL += ",tb1.H01502 as tb1_H01502"
        strSQL += ",tb1.H01503 as tb1_H01503"
        strSQL += ",tb1.H01504 as tb1_H01504"
        strSQL += ",tb1.H01601 as tb1_H01601"
        strSQL += ",tb1.H01602 as tb1_H01602"
        strSQL += ",tb1.H01603 as tb1_H01603"
        strSQL += ",tb1.H01604 as tb1_H01604"
        strSQL += ",tb1.H01701 as tb1_H01701"
        strSQL += ",tb1.H01702 as tb1_H01702"
        strSQL += ",tb1.H01703 as tb1_H01703"
        strSQL += ",tb1.H01704 as tb1_H01704"
        strSQL += ",tb1.H01801 as tb1_H01801"
        strSQL += ",tb1.H01802 as tb1_H01802"
        strSQL += ",tb1.H01803 as tb1_H01803"
        strSQL += ",tb1.H01804 as tb1_H01804"
        strSQL += ",tb1.H01901 as tb1_H01901"
        strSQL += ",tb1.H01902 as tb1_H01902"
        strSQL += ",tb1.H01903 as tb1_H01903"
        strSQL += ",tb1.H01904 as tb1_H01904"
        strSQL += ",tb1.H02001 as tb1_H02001"
        strSQL += ",tb1.H02002 as tb1_H02002"
        strSQL += ",tb1.H02003 as tb1_H02003"
        strSQL += ",tb1.H02004 as tb1_H02004"
        strSQL += ",tb1.H02201 as tb1_H02201"
        strSQL += ",tb1.H02202 as tb1_H02202"
        strSQL += ",tb1.H02203 as tb1_H02203"
        strSQL += ",tb1.H02204 as tb1_H02204"
        strSQL += ",tb1.H04101 as tb1_H04101"
        strSQL += ",tb1.H04102 as tb1_H04102"
        strSQL += ",tb1.H04103 as tb1_H04103"
        strSQL += ",tb1.H04104 as tb1_H04104"
        strSQL += ",tb1.H011I as tb1_H011I"
        strSQL += ",tb1.H012I as tb1_H012I"
        strSQL += ",tb1.H013I as tb1_H013I"
        strSQL += ",tb1.H014I as tb1_H014I"
        strSQL += ",tb1.H015I as tb1_H015I"
        strSQL += ",tb1.H016I as tb1_H016I"
        strSQL += ",tb1.H017I as tb1_H017I"
        strSQL += ",tb1.H018I as tb1_H018I"
        strSQL += ",tb1.H019I as tb1_H019I"
        strSQL += ",tb1.H020I as tb1_H020I"
        strSQL += ",tb1.H022I as tb1_H022I"
        ' 省令8条 is overwritten in the first UPDATE from the 基盤 column of 算定省令.
        strSQL += ",tb1.省令8条 as tb1_省令8条"

        ' tb2 follows the same four-suffix pattern. Groups 023 to 025, 053 to 055, 063 to 065 and
        ' 057 to 059 are read as inputs, and groups 026, 056, 066 and 060 are rebuilt from them.
        strSQL += ",tb2.H02301 as tb2_H02301"
        strSQL += ",tb2.H02302 as tb2_H02302"
        strSQL += ",tb2.H02303 as tb2_H02303"
        strSQL += ",tb2.H02304 as tb2_H02304"
        strSQL += ",tb2.H02401 as tb2_H02401"
        strSQL += ",tb2.H02402 as tb2_H02402"
        strSQL += ",tb2.H02403 as tb2_H02403"
        strSQL += ",tb2.H02404 as tb2_H02404"
        strSQL += ",tb2.H02501 as tb2_H02501"
        strSQL += ",tb2.H02502 as tb2_H02502"
        strSQL += ",tb2.H02503 as tb2_H02503"
        strSQL += ",tb2.H02504 as tb2_H02504"
        strSQL += ",tb2.H02601 as tb2_H02601"
        strSQL += ",tb2.H02602 as tb2_H02602"
        strSQL += ",tb2.H02603 as tb2_H02603"
        strSQL += ",tb2.H02604 as tb2_H02604"
        strSQL += ",tb2.H05301 as tb2_H05301"
        strSQL += ",tb2.H05302 as tb2_H05302"
        strSQL += ",tb2.H05303 as tb2_H05303"
        strSQL += ",tb2.H05304 as tb2_H05304"
        strSQL += ",tb2.H05401 as tb2_H05401"
        strSQL += ",tb2.H05402 as tb2_H05402"
        strSQL += ",tb2.H05403 as tb2_H05403"
        strSQL += ",tb2.H05404 as tb2_H05404"
        strSQL += ",tb2.H05501 as tb2_H05501"
        strSQL += ",tb2.H05502 as tb2_H05502"
        strSQL += ",tb2.H05503 as tb2_H05503"
        strSQL += ",tb2.H05504 as tb2_H05504"
        strSQL += ",tb2.H05601 as tb2_H05601"
        strSQL += ",tb2.H05602 as tb2_H05602"
        strSQL += ",tb2.H05603 as tb2_H05603"
        strSQL += ",tb2.H05604 as tb2_H05604"
        strSQL += ",tb2.H05701 as tb2_H05701"
        strSQL += ",tb2.H05702 as tb2_H05702"
        strSQL += ",tb2.H05703 as tb2_H05703"
        strSQL += ",tb2.H05704 as tb2_H05704"
        strSQL += ",tb2.H05801 as tb2_H05801"
        strSQL += ",tb2.H05802 as tb2_H05802"
        strSQL += ",tb2.H05803 as tb2_H05803"
        strSQL += ",tb2.H05804 as tb2_H05804"
        strSQL += ",tb2.H05901 as tb2_H05901"
        strSQL += ",tb2.H05902 as tb2_H05902"
        strSQL += ",tb2.H05903 as tb2_H05903"
        strSQL += ",tb2.H05904 as tb2_H05904"
        strSQL += ",tb2.H06001 as tb2_H06001"
        strSQL += ",tb2.H06002 as tb2_H06002"
        strSQL += ",tb2.H06003 as tb2_H06003"
        strSQL += ",tb2.H06004 as tb2_H06004"
        strSQL += ",tb2.H06301 as tb2_H06301"
        strSQL += ",tb2.H06302 as tb2_H06302"
        strSQL += ",tb2.H06303 as tb2_H06303"
        strSQL += ",tb2.H06304 as tb2_H06304"
        strSQL += ",tb2.H06401 as tb2_H06401"
        strSQL += ",tb2.H06402 as tb2_H06402"
        strSQL += ",tb2.H06403 as tb2_H06403"
        strSQL += ",tb2.H06404 as tb2_H06404"
        strSQL += ",tb2.H06501 as tb2_H06501"
        strSQL += ",tb2.H06502 as tb2_H06502"
        strSQL += ",tb2.H06503 as tb2_H06503"
        strSQL += ",tb2.H06504 as tb2_H06504"
        strSQL += ",tb2.H06601 as tb2_H06601"
        strSQL += ",tb2.H06602 as tb2_H06602"
        strSQL += ",tb2.H06603 as tb2_H06603"
        strSQL += ",tb2.H06604 as tb2_H06604"
        strSQL += ",tb2.H023I as tb2_H023I"
        strSQL += ",tb2.H024I as tb2_H024I"
        strSQL += ",tb2.H025I as tb2_H025I"
        strSQL += ",tb2.H026I as tb2_H026I"
        strSQL += ",tb2.H053I as tb2_H053I"
        strSQL += ",tb2.H054I as tb2_H054I"
        strSQL += ",tb2.H055I as tb2_H055I"
        strSQL += ",tb2.H056I as tb2_H056I"
        strSQL += ",tb2.H057I as tb2_H057I"
        strSQL += ",tb2.H058I as tb2_H058I"
        strSQL += ",tb2.H059I as tb2_H059I"
        strSQL += ",tb2.H060I as tb2_H060I"
        strSQL += ",tb2.H063I as tb2_H063I"
        strSQL += ",tb2.H064I as tb2_H064I"
        strSQL += ",tb2.H065I as tb2_H065I"
        strSQL += ",tb2.H066I as tb2_H066I"

        ' tb3 supplies groups 093 to 095 and 113 to 115 as inputs, and groups 096 and 116 are
        ' rebuilt from them.
        strSQL += ",tb3.H09301 as tb3_H09301"
        strSQL += ",tb3.H09302 as tb3_H09302"
        strSQL += ",tb3.H09303 as tb3_H09303"
        strSQL += ",tb3.H09304 as tb3_H09304"
        strSQL += ",tb3.H09401 as tb3_H09401"
        strSQL += ",tb3.H09402 as tb3_H09402"
        strSQL += ",tb3.H09403 as tb3_H09403"
        strSQL += ",tb3.H09404 as tb3_H09404"
        strSQL += ",tb3.H09501 as tb3_H09501"
        strSQL += ",tb3.H09502 as tb3_H09502"
        strSQL += ",tb3.H09503 as tb3_H09503"
        strSQL += ",tb3.H09504 as tb3_H09504"
        strSQL += ",tb3.H09601 as tb3_H09601"
        strSQL += ",tb3.H09602 as tb3_H09602"
        strSQL += ",tb3.H09603 as tb3_H09603"
        strSQL += ",tb3.H09604 as tb3_H09604"
        strSQL += ",tb3.H11301 as tb3_H11301"
        strSQL += ",tb3.H11302 as tb3_H11302"
        strSQL += ",tb3.H11303 as tb3_H11303"
        strSQL += ",tb3.H11304 as tb3_H11304"
        strSQL += ",tb3.H11401 as tb3_H11401"
        strSQL += ",tb3.H11402 as tb3_H11402"
        strSQL += ",tb3.H11403 as tb3_H11403"
        strSQL += ",tb3.H11404 as tb3_H11404"
        strSQL += ",tb3.H11501 as tb3_H11501"
        strSQL += ",tb3.H11502 as tb3_H11502"
        strSQL += ",tb3.H11503 as tb3_H11503"
        strSQL += ",tb3.H11504 as tb3_H11504"
        strSQL += ",tb3.H11601 as tb3_H11601"
        strSQL += ",tb3.H11602 as tb3_H11602"
        strSQL += ",tb3.H11603 as tb3_H11603"
        strSQL += ",tb3.H11604 as tb3_H11604"
        strSQL += ",tb3.H093I as tb3_H093I"
        strSQL += ",tb3.H094I as tb3_H094I"
        strSQL += ",tb3.H095I as tb3_H095I"
        strSQL += ",tb3.H096I as tb3_H096I"
        strSQL += ",tb3.H113I as tb3_H113I"
        strSQL += ",tb3.H114I as tb3_H114I"
        strSQL += ",tb3.H115I as tb3_H115I"
        strSQL += ",tb3.H116I as tb3_H116I"
        ' Both joins are inner joins on the same three key columns, so an insurer is processed
        ' only when it has a row in all three tables. A key missing from 様式22HF12N or 様式22HF13N
        ' silently drops that insurer. If a key matches several rows in one table, each
        ' combination becomes its own reader row and is updated in turn.
        strSQL += " from 様式22HF1N as tb1"
        strSQL += " inner join 様式22HF12N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += " inner join 様式22HF13N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' gikbn1 is written into the SQL as a literal, so the database chooses the branch. With 0,
        ' only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ in prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ matches. With 1, every
        ' insurer of that prefecture whose 保険者マスタ row has SEL = 1 matches. With any other value,
        ' for example 2, both branches are false, no row comes back, and the method still returns
        ' True without updating anything.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  ( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' This reader drives the whole loop. The UPDATEs below go through db.ExecuteSql while
            ' the reader is still open and being read.
            myReader = db.ExecuteSql2(strSQL)

            ' When no row matches, the loop is skipped, nothing is written, and execution falls
            ' through to setting True.
            If myReader.HasRows Then

                'UPDATE文の作成
                While myReader.Read

                    ' zNENDO, zTCD and zHCD rebuild the key for the side lookups. zNENDO is a
                    ' Date, so when it is concatenated into filter text, its text form comes from
                    ' VB's implicit Date-to-String conversion.
                    Dim zNENDO As Date = CType(myReader("tb1_年度"), Date)
                    Dim zTCD As Decimal = CType(myReader("tb1_都道府県番号"), Decimal)
                    Dim zHCD As Decimal = CType(myReader("tb1_保険者番号"), Decimal)

                    '合計用
                    Dim Hw01101 As Decimal = CType(myReader("tb1_H01101"), Decimal)
                    ' Each CType to Decimal throws InvalidCastException when the column holds
                    ' NULL, because DBNull cannot convert to Decimal. That exception ends the loop
                    ' and is rewrapped by the Catch, so rows not yet reached stay unchanged, while
                    ' rows already processed keep their updates.
                    Dim Hw01102 As Decimal = CType(myReader("tb1_H01102"), Decimal)
                    Dim Hw01103 As Decimal = CType(myReader("tb1_H01103"), Decimal)
                    Dim Hw01104 As Decimal = CType(myReader("tb1_H01104"), Decimal)
                    Dim Hw01201 As Decimal = CType(myReader("tb1_H01201"), Decimal)
                    Dim Hw01202 As Decimal = CType(myReader("tb1_H01202"), Decimal)
                    Dim Hw01203 As Decimal = CType(myReader("tb1_H01203"), Decimal)
                    Dim Hw01204 As Decimal = CType(myReader("tb1_H01204"), Decimal)
                    Dim Hw01301 As Decimal = CType(myReader("tb1_H01301"), Decimal)
                    Dim Hw01302 As Decimal = CType(myReader("tb1_H01302"), Decimal)
                    Dim Hw01303 As Decimal = CType(myReader("tb1_H01303"), Decimal)
                    Dim Hw01304 As Decimal = CType(myReader("tb1_H01304"), Decimal)
                    Dim Hw01401 As Decimal = CType(myReader("tb1_H01401"), Decimal)
                    Dim Hw01402 As Decimal = CType(myReader("tb1_H01402"), Decimal)
                    Dim Hw01403 As Decimal = CType(myReader("tb1_H01403"), Decimal)
                    Dim Hw01404 As Decimal = CType(myReader("tb1_H01404"), Decimal)
                    Dim Hw01501 As Decimal = CType(myReader("tb1_H01501"), Decimal)
                    Dim Hw01502 As Decimal = CType(myReader("tb1_H01502"), Decimal)
                    Dim Hw01503 As Decimal = CType(myReader("tb1_H01503"), Decimal)
                    Dim Hw01504 As Decimal = CType(myReader("tb1_H01504"), Decimal)

                    ' Subtotal group 016 is the sum of groups 013, 014 and 015 for the same
                    ' suffix. For example, H01301 = 10, H01401 = 20 and H01501 = 5 give Hw01601 =
                    ' 35. The stored tb1 value of H01601 is not read; this sum replaces it.
                    Dim Hw01601 As Decimal = Hw01301 + Hw01401 + Hw01501
                    Dim Hw01602 As Decimal = Hw01302 + Hw01402 + Hw01502
                    Dim Hw01603 As Decimal = Hw01303 + Hw01403 + Hw01503
                    Dim Hw01604 As Decimal = Hw01304 + Hw01404 + Hw01504

                    Dim Hw02301 As Decimal = CType(myReader("tb2_H02301"), Decimal)
                    Dim Hw02302 As Decimal = CType(myReader("tb2_H02302"), Decimal)
                    Dim Hw02303 As Decimal = CType(myReader("tb2_H02303"), Decimal)
                    Dim Hw02304 As Decimal = CType(myReader("tb2_H02304"), Decimal)
                    Dim Hw02401 As Decimal = CType(myReader("tb2_H02401"), Decimal)
                    Dim Hw02402 As Decimal = CType(myReader("tb2_H02402"), Decimal)
                    Dim Hw02403 As Decimal = CType(myReader("tb2_H02403"), Decimal)
                    Dim Hw02404 As Decimal = CType(myReader("tb2_H02404"), Decimal)
                    Dim Hw02501 As Decimal = CType(myReader("tb2_H02501"), Decimal)
                    Dim Hw02502 As Decimal = CType(myReader("tb2_H02502"), Decimal)
                    Dim Hw02503 As Decimal = CType(myReader("tb2_H02503"), Decimal)
                    Dim Hw02504 As Decimal = CType(myReader("tb2_H02504"), Decimal)

                    ' The same three-term sum applies to tb2: group 026 = 023 + 024 + 025 for each
                    ' suffix, replacing the stored 026 values.
                    Dim Hw02601 As Decimal = Hw02301 + Hw02401 + Hw02501
                    Dim Hw02602 As Decimal = Hw02302 + Hw02402 + Hw02502
                    Dim Hw02603 As Decimal = Hw02303 + Hw02403 + Hw02503
                    Dim Hw02604 As Decimal = Hw02304 + Hw02404 + Hw02504

                    Dim Hw09301 As Decimal = CType(myReader("tb3_H09301"), Decimal)
                    Dim Hw09302 As Decimal = CType(myReader("tb3_H09302"), Decimal)
                    Dim Hw09303 As Decimal = CType(myReader("tb3_H09303"), Decimal)
                    Dim Hw09304 As Decimal = CType(myReader("tb3_H09304"), Decimal)
                    Dim Hw09401 As Decimal = CType(myReader("tb3_H09401"), Decimal)
                    Dim Hw09402 As Decimal = CType(myReader("tb3_H09402"), Decimal)
                    Dim Hw09403 As Decimal = CType(myReader("tb3_H09403"), Decimal)
                    Dim Hw09404 As Decimal = CType(myReader("tb3_H09404"), Decimal)
                    Dim Hw09501 As Decimal = CType(myReader("tb3_H09501"), Decimal)
                    Dim Hw09502 As Decimal = CType(myReader("tb3_H09502"), Decimal)
                    Dim Hw09503 As Decimal = CType(myReader("tb3_H09503"), Decimal)
                    Dim Hw09504 As Decimal = CType(myReader("tb3_H09504"), Decimal)

                    ' The same applies to tb3: group 096 = 093 + 094 + 095 for each suffix.
                    Dim Hw09601 As Decimal = Hw09301 + Hw09401 + Hw09501
                    Dim Hw09602 As Decimal = Hw09302 + Hw09402 + Hw09502
                    Dim Hw09603 As Decimal = Hw09303 + Hw09403 + Hw09503
                    Dim Hw09604 As Decimal = Hw09304 + Hw09404 + Hw09504

                    Dim Hw01701 As Decimal = CType(myReader("tb1_H01701"), Decimal)
                    Dim Hw01702 As Decimal = CType(myReader("tb1_H01702"), Decimal)
                    Dim Hw01703 As Decimal = CType(myReader("tb1_H01703"), Decimal)
                    Dim Hw01704 As Decimal = CType(myReader("tb1_H01704"), Decimal)

                    Dim Hw01801 As Decimal = CType(myReader("tb1_H01801"), Decimal)
                    Dim Hw01802 As Decimal = CType(myReader("tb1_H01802"), Decimal)
                    Dim Hw01803 As Decimal = CType(myReader("tb1_H01803"), Decimal)
                    Dim Hw01804 As Decimal = CType(myReader("tb1_H01804"), Decimal)

                    Dim Hw01901 As Decimal = CType(myReader("tb1_H01901"), Decimal)
                    Dim Hw01902 As Decimal = CType(myReader("tb1_H01902"), Decimal)
                    Dim Hw01903 As Decimal = CType(myReader("tb1_H01903"), Decimal)
                    Dim Hw01904 As Decimal = CType(myReader("tb1_H01904"), Decimal)

                    ' Group 020 = 017 + 018 + 019 for each suffix, using the tb1 values read just
                    ' above. For example, 4 + 0 + 6 gives 10 for that suffix.
                    Dim Hw02001 As Decimal = Hw01701 + Hw01801 + Hw01901
                    Dim Hw02002 As Decimal = Hw01702 + Hw01802 + Hw01902
                    Dim Hw02003 As Decimal = Hw01703 + Hw01803 + Hw01903
                    Dim Hw02004 As Decimal = Hw01704 + Hw01804 + Hw01904

                    '22年度22号HF2Nから取得
                    Dim Hw01_56 As Decimal = Refer2("様式22HF2N", "H05601+H05701", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    ' The ratio numerators come from 様式22HF2N, not from the joined tables.
                    ' Together with the lookup above, each suffix passes the expression text
                    ' H056xx+H057xx to Refer2, filtered on the current row's key.
                    Dim Hw02_56 As Decimal = Refer2("様式22HF2N", "H05602+H05702", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw03_56 As Decimal = Refer2("様式22HF2N", "H05603+H05703", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw04_56 As Decimal = Refer2("様式22HF2N", "H05604+H05704", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")

                    ' The denominators use the same table and key. For each suffix they add H056
                    ' through H059 and subtract H060.
                    Dim Hw01_60 As Decimal = Refer2("様式22HF2N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw02_60 As Decimal = Refer2("様式22HF2N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw03_60 As Decimal = Refer2("様式22HF2N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw04_60 As Decimal = Refer2("様式22HF2N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")

                    ' Each ratio is numerator / denominator * 100, passed to cm.Round with 0 and
                    ' 1. A zero denominator yields 0 instead, and VB's If operator evaluates only
                    ' the chosen branch, so the division that would throw DivideByZeroException
                    ' for Decimal never runs. Example: Hw01_56 = 30 and Hw01_60 = 120 give 30 /
                    ' 120 * 100 = 25 before rounding.
                    Dim Hw02201 As Decimal = If(Hw01_60 = 0, 0, cm.Round(Hw01_56 / Hw01_60 * 100, 0, 1))
                    Dim Hw02202 As Decimal = If(Hw02_60 = 0, 0, cm.Round(Hw02_56 / Hw02_60 * 100, 0, 1))
                    Dim Hw02203 As Decimal = If(Hw03_60 = 0, 0, cm.Round(Hw03_56 / Hw03_60 * 100, 0, 1))
                    Dim Hw02204 As Decimal = If(Hw04_60 = 0, 0, cm.Round(Hw04_56 / Hw04_60 * 100, 0, 1))

                    ' tb2 groups 053 to 055 are read so that group 056 can be rebuilt from them.
                    Dim Hw05301 As Decimal = CType(myReader("tb2_H05301"), Decimal)
                    Dim Hw05302 As Decimal = CType(myReader("tb2_H05302"), Decimal)
                    Dim Hw05303 As Decimal = CType(myReader("tb2_H05303"), Decimal)
                    Dim Hw05304 As Decimal = CType(myReader("tb2_H05304"), Decimal)
                    Dim Hw05401 As Decimal = CType(myReader("tb2_H05401"), Decimal)
                    Dim Hw05402 As Decimal = CType(myReader("tb2_H05402"), Decimal)
                    Dim Hw05403 As Decimal = CType(myReader("tb2_H05403"), Decimal)
                    Dim Hw05404 As Decimal = CType(myReader("tb2_H05404"), Decimal)
                    Dim Hw05501 As Decimal = CType(myReader("tb2_H05501"), Decimal)
                    Dim Hw05502 As Decimal = CType(myReader("tb2_H05502"), Decimal)
                    Dim Hw05503 As Decimal = CType(myReader("tb2_H05503"), Decimal)
                    Dim Hw05504 As Decimal = CType(myReader("tb2_H05504"), Decimal)

                    ' Hw05601..04 = 053 + 054 + 055 for each suffix. These rebuilt values are
                    ' written to 様式22HF12N, while the ratios above read H056 from 様式22HF2N, so
                    ' they do not feed into those ratios within this call.
                    Dim Hw05601 As Decimal = Hw05301 + Hw05401 + Hw05501
                    Dim Hw05602 As Decimal = Hw05302 + Hw05402 + Hw05502
                    Dim Hw05603 As Decimal = Hw05303 + Hw05403 + Hw05503
                    Dim Hw05604 As Decimal = Hw05304 + Hw05404 + Hw05504

                    Dim Hw06301 As Decimal = CType(myReader("tb2_H06301"), Decimal)
                    Dim Hw06302 As Decimal = CType(myReader("tb2_H06302"), Decimal)
                    Dim Hw06303 As Decimal = CType(myReader("tb2_H06303"), Decimal)
                    Dim Hw06304 As Decimal = CType(myReader("tb2_H06304"), Decimal)
                    Dim Hw06401 As Decimal = CType(myReader("tb2_H06401"), Decimal)
                    Dim Hw06402 As Decimal = CType(myReader("tb2_H06402"), Decimal)
                    Dim Hw06403 As Decimal = CType(myReader("tb2_H06403"), Decimal)
                    Dim Hw06404 As Decimal = CType(myReader("tb2_H06404"), Decimal)
                    Dim Hw06501 As Decimal = CType(myReader("tb2_H06501"), Decimal)
                    Dim Hw06502 As Decimal = CType(myReader("tb2_H06502"), Decimal)
                    Dim Hw06503 As Decimal = CType(myReader("tb2_H06503"), Decimal)
                    Dim Hw06504 As Decimal = CType(myReader("tb2_H06504"), Decimal)

                    ' Group 066 = 063 + 064 + 065 for each suffix, written back to 様式22HF12N.
                    Dim Hw06601 As Decimal = Hw06301 + Hw06401 + Hw06501
                    Dim Hw06602 As Decimal = Hw06302 + Hw06402 + Hw06502
                    Dim Hw06603 As Decimal = Hw06303 + Hw06403 + Hw06503
                    Dim Hw06604 As Decimal = Hw06304 + Hw06404 + Hw06504

                    Dim Hw11301 As Decimal = CType(myReader("tb3_H11301"), Decimal)
                    Dim Hw11302 As Decimal = CType(myReader("tb3_H11302"), Decimal)
                    Dim Hw11303 As Decimal = CType(myReader("tb3_H11303"), Decimal)
                    Dim Hw11304 As Decimal = CType(myReader("tb3_H11304"), Decimal)
                    Dim Hw11401 As Decimal = CType(myReader("tb3_H11401"), Decimal)
                    Dim Hw11402 As Decimal = CType(myReader("tb3_H11402"), Decimal)
                    Dim Hw11403 As Decimal = CType(myReader("tb3_H11403"), Decimal)
                    Dim Hw11404 As Decimal = CType(myReader("tb3_H11404"), Decimal)
                    Dim Hw11501 As Decimal = CType(myReader("tb3_H11501"), Decimal)
                    Dim Hw11502 As Decimal = CType(myReader("tb3_H11502"), Decimal)
                    Dim Hw11503 As Decimal = CType(myReader("tb3_H11503"), Decimal)
                    Dim Hw11504 As Decimal = CType(myReader("tb3_H11504"), Decimal)

                    ' Group 116 = 113 + 114 + 115 for each suffix, written back to 様式22HF13N.
                    Dim Hw11601 As Decimal = Hw11301 + Hw11401 + Hw11501
                    Dim Hw11602 As Decimal = Hw11302 + Hw11402 + Hw11502
                    Dim Hw11603 As Decimal = Hw11303 + Hw11403 + Hw11503
                    Dim Hw11604 As Decimal = Hw11304 + Hw11404 + Hw11504

                    '取得元はタンドなっている
                    Dim Hw05701 As Decimal = CType(myReader("tb2_H05701"), Decimal)
                    ' Groups 057, 058 and 059 are taken as already stored in the tb2 row and are
                    ' only added up here, not recalculated.
                    Dim Hw05702 As Decimal = CType(myReader("tb2_H05702"), Decimal)
                    Dim Hw05703 As Decimal = CType(myReader("tb2_H05703"), Decimal)
                    Dim Hw05704 As Decimal = CType(myReader("tb2_H05704"), Decimal)
                    '取得元はタンドでも集計そのものは22HF12N
                    Dim Hw05801 As Decimal = CType(myReader("tb2_H05801"), Decimal)
                    Dim Hw05802 As Decimal = CType(myReader("tb2_H05802"), Decimal)
                    Dim Hw05803 As Decimal = CType(myReader("tb2_H05803"), Decimal)
                    Dim Hw05804 As Decimal = CType(myReader("tb2_H05804"), Decimal)
                    '取得元はタンドなっている
                    Dim Hw05901 As Decimal = CType(myReader("tb2_H05901"), Decimal)
                    Dim Hw05902 As Decimal = CType(myReader("tb2_H05902"), Decimal)
                    Dim Hw05903 As Decimal = CType(myReader("tb2_H05903"), Decimal)
                    Dim Hw05904 As Decimal = CType(myReader("tb2_H05904"), Decimal)

                    ' Hw06001..04 is a plain three-term sum of 057, 058 and 059 with no
                    ' subtraction. It is written to H06001..04 of 様式22HF12N. For example, 3 + 2 +
                    ' 1 gives 6.
                    Dim Hw06001 As Decimal = Hw05701 + Hw05801 + Hw05901
                    Dim Hw06002 As Decimal = Hw05702 + Hw05802 + Hw05902
                    Dim Hw06003 As Decimal = Hw05703 + Hw05803 + Hw05903
                    Dim Hw06004 As Decimal = Hw05704 + Hw05804 + Hw05904

                    ' The H022I numerator adds H056I + H057I from 様式22HF2 and H056I + H057I from
                    ' 様式22HF2N, both filtered on the same key.
                    Dim Hw基盤_H100QTITLE1 As Decimal = Refer2("様式22HF2", "H056I+H057I", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") +
                                                        Refer2("様式22HF2N", "H056I+H057I", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    Dim Hw基盤_H100QTITLE2 As Decimal = Refer2("様式22HF2", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") +
                                                        Refer2("様式22HF2N", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "")
                    ' This uses the same zero guard as the per-suffix ratios. For example,
                    ' numerator 50 over denominator 200 gives 25 before cm.Round, and a
                    ' denominator of 0 gives 0. This value, not any combination of H02201..04,
                    ' becomes H022I.
                    Dim Hw02202_2 As Decimal = If(Hw基盤_H100QTITLE2 = 0, 0, cm.Round(Hw基盤_H100QTITLE1 / Hw基盤_H100QTITLE2 * 100, 0, 1))

                    ' strSQL is reused. The select text is no longer needed once the reader is
                    ' open, and each UPDATE starts again with plain assignment, so no text carries
                    ' over between rows.
                    strSQL = "UPDATE 様式22HF1N SET "
                    'Hw01 総額(様式22HF1N)
                    strSQL &= " H01001 =  '" & Refer("様式22HF2N", "H01001", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") & "'"
                    ' Together with the line above, H01001..04 are copied from the matching
                    ' 様式22HF2N row through Refer and written as quoted literals, unlike the
                    ' unquoted numeric values that follow.
                    strSQL &= ",H01002 =  '" & Refer("様式22HF2N", "H01002", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") & "'"
                    strSQL &= ",H01003 =  '" & Refer("様式22HF2N", "H01003", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") & "'"
                    strSQL &= ",H01004 =  '" & Refer("様式22HF2N", "H01004", "年度 = '" & zNENDO & "' And 都道府県番号 = " & zTCD & " And 保険者番号 = " & zHCD, "") & "'"
                    ' The rebuilt 016 and 020 subtotals overwrite the stored values of those
                    ' groups in 様式22HF1N.
                    strSQL &= ",H01601 =  " & Hw01601
                    strSQL &= ",H01602 =  " & Hw01602
                    strSQL &= ",H01603 =  " & Hw01603
                    strSQL &= ",H01604 =  " & Hw01604
                    strSQL &= ",H02001 =  " & Hw02001
                    strSQL &= ",H02002 =  " & Hw02002
                    strSQL &= ",H02003 =  " & Hw02003
                    strSQL &= ",H02004 =  " & Hw02004
                    ' The four guarded per-suffix ratios go to H02201..04.
                    strSQL &= ",H02201 =  " & Hw02201
                    strSQL &= ",H02202 =  " & Hw02202
                    strSQL &= ",H02203 =  " & Hw02203
                    strSQL &= ",H02204 =  " & Hw02204
                    strSQL &= ",H011I =  " & (Hw01101 + Hw01102 + Hw01103 + Hw01104)
                    strSQL &= ",H012I =  " & (Hw01201 + Hw01202 + Hw01203 + Hw01204)
                    strSQL &= ",H013I =  " & (Hw01301 + Hw01302 + Hw01303 + Hw01304)
                    strSQL &= ",H014I =  " & (Hw01401 + Hw01402 + Hw01403 + Hw01404)
                    strSQL &= ",H015I =  " & (Hw01501 + Hw01502 + Hw01503 + Hw01504)
                    ' H016I and H020I add the freshly rebuilt subtotals, which is why Hw01601..04
                    ' and Hw02001..04 must be computed first. Using the old tb1 values instead
                    ' could store totals that disagree with the subtotals written in this same
                    ' statement.
                    strSQL &= ",H016I =  " & (Hw01601 + Hw01602 + Hw01603 + Hw01604)
                    strSQL &= ",H017I =  " & (Hw01701 + Hw01702 + Hw01703 + Hw01704)
                    strSQL &= ",H018I =  " & (Hw01801 + Hw01802 + Hw01803 + Hw01804)
                    strSQL &= ",H019I =  " & (Hw01901 + Hw01902 + Hw01903 + Hw01904)
                    strSQL &= ",H020I =  " & (Hw02001 + Hw02002 + Hw02003 + Hw02004)
                    ' H022I takes the cross-table ratio computed above, not a total of the four
                    ' suffix ratios.
                    strSQL &= ",H022I =  " & Hw02202_2

                    '2014追加 22号HF8①を22HF22N(様式22HF1N)にもってくる
                    strSQL &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & zNENDO & "' And TCD = " & zTCD & " And HCD = " & zHCD, "") & "'"

                    ' 省令8条, set above, is looked up in 算定省令 by NENDO, TCD and HCD, which are
                    ' different column names from the keys used elsewhere. This WHERE clause uses
                    ' tb1_PKSEQ from the current reader row, so only the 様式22HF1N row with that
                    ' PKSEQ is changed.
                    strSQL += " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"

                    ' Each UPDATE runs as soon as it is built. If a later statement or cast fails,
                    ' the updates already run for this and earlier rows are not undone by anything
                    ' in this method.
                    db.ExecuteSql(strSQL)

                    strSQL = "UPDATE 様式22HF12N SET "
                    strSQL &= " H02601 =  " & Hw02601
                    strSQL &= ",H02602 =  " & Hw02602
                    strSQL &= ",H02603 =  " & Hw02603
                    strSQL &= ",H02604 =  " & Hw02604
                    strSQL &= ",H05601 =  " & Hw05601
                    strSQL &= ",H05602 =  " & Hw05602
                    strSQL &= ",H05603 =  " & Hw05603
                    strSQL &= ",H05604 =  " & Hw05604
                    strSQL &= ",H06601 =  " & Hw06601
                    strSQL &= ",H06602 =  " & Hw06602
                    strSQL &= ",H06603 =  " & Hw06603
                    strSQL &= ",H06604 =  " & Hw06604
                    ' The H060 columns take the plain three-term sums Hw06001..04.
                    strSQL &= ",H06001 =  " & Hw06001
                    strSQL &= ",H06002 =  " & Hw06002
                    strSQL &= ",H06003 =  " & Hw06003
                    strSQL &= ",H06004 =  " & Hw06004
                    ' H023I to H025I, H053I to H055I, H063I to H065I and H057I to H059I are totals
                    ' of stored suffix values, so they change only if those inputs changed.
                    strSQL &= ",H023I =  " & (Hw02301 + Hw02302 + Hw02303 + Hw02304)
                    strSQL &= ",H024I =  " & (Hw02401 + Hw02402 + Hw02403 + Hw02404)
                    strSQL &= ",H025I =  " & (Hw02501 + Hw02502 + Hw02503 + Hw02504)
                    ' H026I, H056I, H066I and H060I total the rebuilt subtotals, so those
                    ' subtotals must be computed before this statement, as with H016I.
                    strSQL &= ",H026I =  " & (Hw02601 + Hw02602 + Hw02603 + Hw02604)
                    strSQL &= ",H053I =  " & (Hw05301 + Hw05302 + Hw05303 + Hw05304)
                    strSQL &= ",H054I =  " & (Hw05401 + Hw05402 + Hw05403 + Hw05404)
                    strSQL &= ",H055I =  " & (Hw05501 + Hw05502 + Hw05503 + Hw05504)
                    strSQL &= ",H056I =  " & (Hw05601 + Hw05602 + Hw05603 + Hw05604)
                    strSQL &= ",H063I =  " & (Hw06301 + Hw06302 + Hw06303 + Hw06304)
                    strSQL &= ",H064I =  " & (Hw06401 + Hw06402 + Hw06403 + Hw06404)
                    strSQL &= ",H065I =  " & (Hw06501 + Hw06502 + Hw06503 + Hw06504)
                    strSQL &= ",H066I =  " & (Hw06601 + Hw06602 + Hw06603 + Hw06604)
                    strSQL &= ",H057I =  " & (Hw05701 + Hw05702 + Hw05703 + Hw05704)
                    strSQL &= ",H058I =  " & (Hw05801 + Hw05802 + Hw05803 + Hw05804)
                    strSQL &= ",H059I =  " & (Hw05901 + Hw05902 + Hw05903 + Hw05904)
                    strSQL &= ",H060I =  " & (Hw06001 + Hw06002 + Hw06003 + Hw06004)
                    ' This UPDATE is keyed by tb2_PKSEQ from the current reader row, the row whose
                    ' values were read above.
                    strSQL += " where PKSEQ = " & myReader("tb2_PKSEQ") & ";"

                    db.ExecuteSql(strSQL)

                    strSQL = "UPDATE 様式22HF13N SET "
                    strSQL &= " H09601 =  " & Hw09601
                    strSQL &= ",H09602 =  " & Hw09602
                    strSQL &= ",H09603 =  " & Hw09603
                    strSQL &= ",H09604 =  " & Hw09604
                    strSQL &= ",H11601 =  " & Hw11601
                    strSQL &= ",H11602 =  " & Hw11602
                    strSQL &= ",H11603 =  " & Hw11603
                    strSQL &= ",H11604 =  " & Hw11604
                    ' H096I and H116I sum rebuilt subtotals, and the other four sum stored suffix
                    ' values. For example, H09301..04 of 2, 2, 3 and 3 give H093I = 10.
                    strSQL &= ",H093I =  " & (Hw09301 + Hw09302 + Hw09303 + Hw09304)
                    strSQL &= ",H094I =  " & (Hw09401 + Hw09402 + Hw09403 + Hw09404)
                    strSQL &= ",H095I =  " & (Hw09501 + Hw09502 + Hw09503 + Hw09504)
                    strSQL &= ",H096I =  " & (Hw09601 + Hw09602 + Hw09603 + Hw09604)
                    strSQL &= ",H113I =  " & (Hw11301 + Hw11302 + Hw11303 + Hw11304)
                    strSQL &= ",H114I =  " & (Hw11401 + Hw11402 + Hw11403 + Hw11404)
                    strSQL &= ",H115I =  " & (Hw11501 + Hw11502 + Hw11503 + Hw11504)
                    strSQL &= ",H116I =  " & (Hw11601 + Hw11602 + Hw11603 + Hw11604)
                    ' This UPDATE is keyed by tb3_PKSEQ from the same reader row, so all three
                    ' updates of a record go to the rows the join paired together.
                    strSQL += " where PKSEQ = " & myReader("tb3_PKSEQ") & ";"

                    ' All three updates of one joined row finish before myReader.Read moves to the
                    ' next row.
                    db.ExecuteSql(strSQL)

                End While

            End If

            基022F1続更 = True

        Catch ex As Exception
            ' Any failure, whether from the query, a cast, a lookup or an update, is rethrown with
            ' the method name prefixed to the message and the original exception kept as
            ' InnerException. Callers therefore see an exception rather than a False result.
            Throw New Exception("基022F1続更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure. It is still Nothing only when
            ' ExecuteSql2 threw before assigning it.
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try

    End Function

End Class
