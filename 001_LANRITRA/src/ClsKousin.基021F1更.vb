Option Strict Off
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.Page

Partial Public Class ClsKousin

    ''' <summary>
    ''' Recomputes the subtotal rows, four-column totals and percentages of 様式21HF1, 様式21HF12 and
    ''' 様式21HF13 for year gﾈﾝﾄﾞ and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, and writes them back row by row.
    ''' gikbn1 = 0 limits the run to insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. gikbn1 = 1 covers every insurer whose
    ''' 保険者マスタ SEL is 1, and any other value matches no rows. It returns True on completion,
    ''' including when nothing matches. Failures are rethrown, so False is never returned.
    ''' </summary>
    Public Function 基021F1更(gikbn1 As Integer) As Boolean

        ' Declared before the Try so that the Finally block can still see it and dispose it,
        ' whether the query succeeds or fails.
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        ' Declared outside the Try so it survives to the Return after the Finally. It becomes True
        ' only after the loop finishes, and every failure path rethrows, so the Return is only
        ' reached with True.
        Dim retValue As Boolean = False

        ' Every column carries a tb1_/tb2_/tb3_ alias because PKSEQ and the key columns exist in
        ' all three tables. The reads below look columns up by these aliases, so renaming an alias
        ' means changing the matching myReader lookup.
        Dim strSQL As String = "select "
        ' The PKSEQ of each table is selected so that each of the three UPDATE statements in the
        ' loop targets exactly the joined row of its own table. The join keys alone are not used
        ' for that.
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb2.PKSEQ as tb2_PKSEQ"
        strSQL &= ",tb3.PKSEQ as tb3_PKSEQ"
        ' The key columns are taken from tb1 only. The join conditions force tb2 and tb3 to hold
        ' the same year, prefecture and insurer, so these three values key every later lookup for
        ' all three tables.
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.H01001 as tb1_H01001"
        strSQL &= ",tb1.H01002 as tb1_H01002"
        strSQL &= ",tb1.H01003 as tb1_H01003"
        strSQL &= ",tb1.H01004 as tb1_H01004"
        strSQL &= ",tb1.H01101 as tb1_H01101"
        strSQL &= ",tb1.H01102 as tb1_H01102"
        strSQL &= ",tb1.H01103 as tb1_H01103"
        strSQL &= ",tb1.H01104 as tb1_H01104"
        strSQL &= ",tb1.H01201 as tb1_H01201"
        strSQL &= ",tb1.H01202 as tb1_H01202"
        strSQL &= ",tb1.H01203 as tb1_H01203"
        strSQL &= ",tb1.H01204 as tb1_H01204"
        strSQL &= ",tb1.H01301 as tb1_H01301"
        strSQL &= ",tb1.H01302 as tb1_H01302"
        strSQL &= ",tb1.H01303 as tb1_H01303"
        strSQL &= ",tb1.H01304 as tb1_H01304"
        strSQL &= ",tb1.H01401 as tb1_H01401"
        strSQL &= ",tb1.H01402 as tb1_H01402"
        strSQL &= ",tb1.H01403 as tb1_H01403"
        strSQL &= ",tb1.H01404 as tb1_H01404"
        strSQL &= ",tb1.H01501 as tb1_H01501"
        strSQL &= ",tb1.H01502 as tb1_H01502"
        strSQL &= ",tb1.H01503 as tb1_H01503"
        strSQL &= ",tb1.H01504 as tb1_H01504"
        strSQL &= ",tb1.H01601 as tb1_H01601"
        strSQL &= ",tb1.H01602 as tb1_H01602"
        strSQL &= ",tb1.H01603 as tb1_H01603"
        strSQL &= ",tb1.H01604 as tb1_H01604"
        strSQL &= ",tb1.H01701 as tb1_H01701"
        strSQL &= ",tb1.H01702 as tb1_H01702"
        strSQL &= ",tb1.H01703 as tb1_H01703"
        strSQL &= ",tb1.H01704 as tb1_H01704"
        strSQL &= ",tb1.H01801 as tb1_H01801"
        strSQL &= ",tb1.H01802 as tb1_H01802"
        strSQL &= ",tb1.H01803 as tb1_H01803"
        strSQL &= ",tb1.H01804 as tb1_H01804"
        strSQL &= ",tb1.H01901 as tb1_H01901"
        strSQL &= ",tb1.H01902 as tb1_H01902"
        strSQL &= ",tb1.H01903 as tb1_H01903"
        strSQL &= ",tb1.H01904 as tb1_H01904"
        strSQL &= ",tb1.H02001 as tb1_H02001"
        strSQL &= ",tb1.H02002 as tb1_H02002"
        strSQL &= ",tb1.H02003 as tb1_H02003"
        strSQL &= ",tb1.H02004 as tb1_H02004"
        strSQL &= ",tb1.H02201 as tb1_H02201"
        strSQL &= ",tb1.H02202 as tb1_H02202"
        strSQL &= ",tb1.H02203 as tb1_H02203"
        strSQL &= ",tb1.H02204 as tb1_H02204"
        strSQL &= ",tb1.H04101 as tb1_H04101"
        strSQL &= ",tb1.H04102 as tb1_H04102"
        strSQL &= ",tb1.H04103 as tb1_H04103"
        strSQL &= ",tb1.H04104 as tb1_H04104"
        strSQL &= ",tb1.H011I as tb1_H011I"
        strSQL &= ",tb1.H012I as tb1_H012I"
        strSQL &= ",tb1.H013I as tb1_H013I"
        strSQL &= ",tb1.H014I as tb1_H014I"
        strSQL &= ",tb1.H015I as tb1_H015I"
        strSQL &= ",tb1.H016I as tb1_H016I"
        strSQL &= ",tb1.H017I as tb1_H017I"
        strSQL &= ",tb1.H018I as tb1_H018I"
        strSQL &= ",tb1.H019I as tb1_H019I"
        strSQL &= ",tb1.H020I as tb1_H020I"
        strSQL &= ",tb1.H022I as tb1_H022I"
        ' 省令8条 is overwritten by the first UPDATE with a value looked up in 算定省令. The value
        ' selected here is not used as input.
        strSQL &= ",tb1.省令8条 as tb1_省令8条"

        ' The 様式21HF12 columns cover four groups of rows. Rows 23–26, 53–56, 57–60 and 63–66 each
        ' pair three source rows with one subtotal row.
        strSQL &= ",tb2.H02301 as tb2_H02301"
        strSQL &= ",tb2.H02302 as tb2_H02302"
        strSQL &= ",tb2.H02303 as tb2_H02303"
        strSQL &= ",tb2.H02304 as tb2_H02304"
        strSQL &= ",tb2.H02401 as tb2_H02401"
        strSQL &= ",tb2.H02402 as tb2_H02402"
        strSQL &= ",tb2.H02403 as tb2_H02403"
        strSQL &= ",tb2.H02404 as tb2_H02404"
        strSQL &= ",tb2.H02501 as tb2_H02501"
        strSQL &= ",tb2.H02502 as tb2_H02502"
        strSQL &= ",tb2.H02503 as tb2_H02503"
        strSQL &= ",tb2.H02504 as tb2_H02504"
        strSQL &= ",tb2.H02601 as tb2_H02601"
        strSQL &= ",tb2.H02602 as tb2_H02602"
        strSQL &= ",tb2.H02603 as tb2_H02603"
        strSQL &= ",tb2.H02604 as tb2_H02604"
        strSQL &= ",tb2.H05301 as tb2_H05301"
        strSQL &= ",tb2.H05302 as tb2_H05302"
        strSQL &= ",tb2.H05303 as tb2_H05303"
        strSQL &= ",tb2.H05304 as tb2_H05304"
        strSQL &= ",tb2.H05401 as tb2_H05401"
        strSQL &= ",tb2.H05402 as tb2_H05402"
        strSQL &= ",tb2.H05403 as tb2_H05403"
        strSQL &= ",tb2.H05404 as tb2_H05404"
        strSQL &= ",tb2.H05501 as tb2_H05501"
        strSQL &= ",tb2.H05502 as tb2_H05502"
        strSQL &= ",tb2.H05503 as tb2_H05503"
        strSQL &= ",tb2.H05504 as tb2_H05504"
        strSQL &= ",tb2.H05601 as tb2_H05601"
        strSQL &= ",tb2.H05602 as tb2_H05602"
        strSQL &= ",tb2.H05603 as tb2_H05603"
        strSQL &= ",tb2.H05604 as tb2_H05604"
        strSQL &= ",tb2.H05701 as tb2_H05701"
        strSQL &= ",tb2.H05702 as tb2_H05702"
        strSQL &= ",tb2.H05703 as tb2_H05703"
        strSQL &= ",tb2.H05704 as tb2_H05704"
        strSQL &= ",tb2.H05801 as tb2_H05801"
        strSQL &= ",tb2.H05802 as tb2_H05802"
        strSQL &= ",tb2.H05803 as tb2_H05803"
        strSQL &= ",tb2.H05804 as tb2_H05804"
        strSQL &= ",tb2.H05901 as tb2_H05901"
        strSQL &= ",tb2.H05902 as tb2_H05902"
        strSQL &= ",tb2.H05903 as tb2_H05903"
        strSQL &= ",tb2.H05904 as tb2_H05904"
        strSQL &= ",tb2.H06001 as tb2_H06001"
        strSQL &= ",tb2.H06002 as tb2_H06002"
        strSQL &= ",tb2.H06003 as tb2_H06003"
        strSQL &= ",tb2.H06004 as tb2_H06004"
        strSQL &= ",tb2.H06301 as tb2_H06301"
        strSQL &= ",tb2.H06302 as tb2_H06302"
        strSQL &= ",tb2.H06303 as tb2_H06303"
        strSQL &= ",tb2.H06304 as tb2_H06304"
        strSQL &= ",tb2.H06401 as tb2_H06401"
        strSQL &= ",tb2.H06402 as tb2_H06402"
        strSQL &= ",tb2.H06403 as tb2_H06403"
        strSQL &= ",tb2.H06404 as tb2_H06404"
        strSQL &= ",tb2.H06501 as tb2_H06501"
        strSQL &= ",tb2.H06502 as tb2_H06502"
        strSQL &= ",tb2.H06503 as tb2_H06503"
        strSQL &= ",tb2.H06504 as tb2_H06504"
        strSQL &= ",tb2.H06601 as tb2_H06601"
        strSQL &= ",tb2.H06602 as tb2_H06602"
        strSQL &= ",tb2.H06603 as tb2_H06603"
        strSQL &= ",tb2.H06604 as tb2_H06604"
        ' As with tb1, these stored totals are recomputed by the 様式21HF12 UPDATE from the four
        ' per-column values, not carried over.
        strSQL &= ",tb2.H023I as tb2_H023I"
        strSQL &= ",tb2.H024I as tb2_H024I"
        strSQL &= ",tb2.H025I as tb2_H025I"
        strSQL &= ",tb2.H026I as tb2_H026I"
        strSQL &= ",tb2.H053I as tb2_H053I"
        strSQL &= ",tb2.H054I as tb2_H054I"
        strSQL &= ",tb2.H055I as tb2_H055I"
        strSQL &= ",tb2.H056I as tb2_H056I"
        strSQL &= ",tb2.H057I as tb2_H057I"
        strSQL &= ",tb2.H058I as tb2_H058I"
        strSQL &= ",tb2.H059I as tb2_H059I"
        strSQL &= ",tb2.H060I as tb2_H060I"
        strSQL &= ",tb2.H063I as tb2_H063I"
        strSQL &= ",tb2.H064I as tb2_H064I"
        strSQL &= ",tb2.H065I as tb2_H065I"
        strSQL &= ",tb2.H066I as tb2_H066I"

        ' 様式21HF13 contributes two groups: rows 93–95 with subtotal row 96, and rows 113–115 with
        ' subtotal row 116.
        strSQL &= ",tb3.H09301 as tb3_H09301"
        strSQL &= ",tb3.H09302 as tb3_H09302"
        strSQL &= ",tb3.H09303 as tb3_H09303"
        strSQL &= ",tb3.H09304 as tb3_H09304"
        strSQL &= ",tb3.H09401 as tb3_H09401"
        strSQL &= ",tb3.H09402 as tb3_H09402"
        strSQL &= ",tb3.H09403 as tb3_H09403"
        strSQL &= ",tb3.H09404 as tb3_H09404"
        strSQL &= ",tb3.H09501 as tb3_H09501"
        strSQL &= ",tb3.H09502 as tb3_H09502"
        strSQL &= ",tb3.H09503 as tb3_H09503"
        strSQL &= ",tb3.H09504 as tb3_H09504"
        strSQL &= ",tb3.H09601 as tb3_H09601"
        strSQL &= ",tb3.H09602 as tb3_H09602"
        strSQL &= ",tb3.H09603 as tb3_H09603"
        strSQL &= ",tb3.H09604 as tb3_H09604"
        strSQL &= ",tb3.H11301 as tb3_H11301"
        strSQL &= ",tb3.H11302 as tb3_H11302"
        strSQL &= ",tb3.H11303 as tb3_H11303"
        strSQL &= ",tb3.H11304 as tb3_H11304"
        strSQL &= ",tb3.H11401 as tb3_H11401"
        strSQL &= ",tb3.H11402 as tb3_H11402"
        strSQL &= ",tb3.H11403 as tb3_H11403"
        strSQL &= ",tb3.H11404 as tb3_H11404"
        strSQL &= ",tb3.H11501 as tb3_H11501"
        strSQL &= ",tb3.H11502 as tb3_H11502"
        strSQL &= ",tb3.H11503 as tb3_H11503"
        strSQL &= ",tb3.H11504 as tb3_H11504"
        strSQL &= ",tb3.H11601 as tb3_H11601"
        strSQL &= ",tb3.H11602 as tb3_H11602"
        strSQL &= ",tb3.H11603 as tb3_H11603"
        strSQL &= ",tb3.H11604 as tb3_H11604"
        ' These tb3 totals are likewise rewritten by the third UPDATE of each iteration.
        strSQL &= ",tb3.H093I as tb3_H093I"
        strSQL &= ",tb3.H094I as tb3_H094I"
        strSQL &= ",tb3.H095I as tb3_H095I"
        strSQL &= ",tb3.H096I as tb3_H096I"
        strSQL &= ",tb3.H113I as tb3_H113I"
        strSQL &= ",tb3.H114I as tb3_H114I"
        strSQL &= ",tb3.H115I as tb3_H115I"
        strSQL &= ",tb3.H116I as tb3_H116I"

        ' These are inner joins, so an insurer is processed only when all three tables hold a row
        ' for the same year, prefecture and insurer. A missing row in any one table skips that
        ' insurer in all three.
        strSQL &= " from 様式21HF1 as tb1"
        ' Each join repeats all three key columns. Dropping any one of them would pair rows across
        ' years, prefectures or insurers, and the updates would then mix data between insurers.
        strSQL &= " inner join 様式21HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' 様式21HF13 is joined to tb1 directly, not to tb2, but with identical conditions, so all
        ' three tables line up on the same key.
        strSQL &= " inner join 様式21HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' gikbn1 is inlined as a literal, so SQL itself picks the branch ("0 = 0" or "1 = 1"). The
        ' 保険者マスタ subquery is compared as a scalar, so it must return at most one row per TCD/HCD
        ' pair. When it returns no row the comparison is not true and the insurer is left out.
        ' Quotes in the year are doubled to keep the literal intact.
        strSQL &= "  where tb1.年度 =  '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'" _
               & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString _
               & "  and  (( " & gikbn1.ToString & " = 0" _
               & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
               & "  or" _
               & "  ( " & gikbn1.ToString & "= 1" _
               & "  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号" _
               & "  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' The reader is read forward only. The loop below issues its UPDATE statements through
            ' db.ExecuteSql while this reader is still open on the select.
            myReader = db.ExecuteSql2(strSQL)
            ' When nothing matches the filter, the loop is skipped entirely and control falls
            ' straight to setting the result to True.
            If myReader.HasRows Then

                ' Each Read yields one insurer, carrying the matching row of all three tables. All
                ' work for that insurer, including its three updates, finishes before the next
                ' Read.
                While myReader.Read

                    ' Each column is converted to Date or Decimal on assignment. A NULL in any
                    ' column read here fails that conversion and aborts the whole run through the
                    ' Catch below.
                    Dim tb1_年度 As Date = myReader("tb1_年度")
                    ' These implicit conversions from the reader's Object values to Date and
                    ' Decimal compile only because Option Strict is Off at the top of the file.
                    ' The three key values are later concatenated into every lookup condition. The
                    ' year is quoted there; the two numeric keys are not.
                    Dim tb1_都道府県番号 As Decimal = myReader("tb1_都道府県番号")
                    Dim tb1_保険者番号 As Decimal = myReader("tb1_保険者番号")

                    ' Rows 11 and 12 have no subtotal row. Their values are read only to produce
                    ' the H011I and H012I totals in the first UPDATE.
                    Dim tb1_H01101 As Decimal = myReader("tb1_H01101")
                    Dim tb1_H01102 As Decimal = myReader("tb1_H01102")
                    Dim tb1_H01103 As Decimal = myReader("tb1_H01103")
                    Dim tb1_H01104 As Decimal = myReader("tb1_H01104")
                    Dim tb1_H01201 As Decimal = myReader("tb1_H01201")
                    Dim tb1_H01202 As Decimal = myReader("tb1_H01202")
                    Dim tb1_H01203 As Decimal = myReader("tb1_H01203")
                    Dim tb1_H01204 As Decimal = myReader("tb1_H01204")

                    ' Rows 13 to 15 are used twice: in the row-16 subtotal per column, and in the
                    ' H013I to H015I totals across columns.
                    Dim tb1_H01301 As Decimal = myReader("tb1_H01301")
                    Dim tb1_H01302 As Decimal = myReader("tb1_H01302")
                    Dim tb1_H01303 As Decimal = myReader("tb1_H01303")
                    Dim tb1_H01304 As Decimal = myReader("tb1_H01304")
                    Dim tb1_H01401 As Decimal = myReader("tb1_H01401")
                    Dim tb1_H01402 As Decimal = myReader("tb1_H01402")
                    Dim tb1_H01403 As Decimal = myReader("tb1_H01403")
                    Dim tb1_H01404 As Decimal = myReader("tb1_H01404")
                    Dim tb1_H01501 As Decimal = myReader("tb1_H01501")
                    Dim tb1_H01502 As Decimal = myReader("tb1_H01502")
                    Dim tb1_H01503 As Decimal = myReader("tb1_H01503")
                    Dim tb1_H01504 As Decimal = myReader("tb1_H01504")

                    ' Rows 13, 14 and 15 are summed per column into row 16. For example,
                    ' H01301=10, H01401=20 and H01501=5 give H01601=35. The subtotal is always
                    ' rebuilt from its component rows, and the stored H016xx values are ignored
                    ' and overwritten.
                    Dim tb16_ANS1 As Decimal = tb1_H01301 + tb1_H01401 + tb1_H01501
                    Dim tb16_ANS2 As Decimal = tb1_H01302 + tb1_H01402 + tb1_H01502
                    Dim tb16_ANS3 As Decimal = tb1_H01303 + tb1_H01403 + tb1_H01503
                    Dim tb16_ANS4 As Decimal = tb1_H01304 + tb1_H01404 + tb1_H01504

                    ' 様式21HF12 rows 23 to 25 feed both the row-26 subtotal and the H023I to H025I
                    ' totals.
                    Dim tb2_H02301 As Decimal = myReader("tb2_H02301")
                    Dim tb2_H02302 As Decimal = myReader("tb2_H02302")
                    Dim tb2_H02303 As Decimal = myReader("tb2_H02303")
                    Dim tb2_H02304 As Decimal = myReader("tb2_H02304")
                    Dim tb2_H02401 As Decimal = myReader("tb2_H02401")
                    Dim tb2_H02402 As Decimal = myReader("tb2_H02402")
                    Dim tb2_H02403 As Decimal = myReader("tb2_H02403")
                    Dim tb2_H02404 As Decimal = myReader("tb2_H02404")
                    Dim tb2_H02501 As Decimal = myReader("tb2_H02501")
                    Dim tb2_H02502 As Decimal = myReader("tb2_H02502")
                    Dim tb2_H02503 As Decimal = myReader("tb2_H02503")
                    Dim tb2_H02504 As Decimal = myReader("tb2_H02504")

                    ' Rows 23 to 25 become row 26 (H026xx) of 様式21HF12.
                    Dim tb26_ANS1 As Decimal = tb2_H02301 + tb2_H02401 + tb2_H02501
                    Dim tb26_ANS2 As Decimal = tb2_H02302 + tb2_H02402 + tb2_H02502
                    Dim tb26_ANS3 As Decimal = tb2_H02303 + tb2_H02403 + tb2_H02503
                    Dim tb26_ANS4 As Decimal = tb2_H02304 + tb2_H02404 + tb2_H02504

                    ' 様式21HF13 rows 93 to 95 feed both the row-96 subtotal and the H093I to H095I
                    ' totals.
                    Dim tb3_H09301 As Decimal = myReader("tb3_H09301")
                    Dim tb3_H09302 As Decimal = myReader("tb3_H09302")
                    Dim tb3_H09303 As Decimal = myReader("tb3_H09303")
                    Dim tb3_H09304 As Decimal = myReader("tb3_H09304")
                    Dim tb3_H09401 As Decimal = myReader("tb3_H09401")
                    Dim tb3_H09402 As Decimal = myReader("tb3_H09402")
                    Dim tb3_H09403 As Decimal = myReader("tb3_H09403")
                    Dim tb3_H09404 As Decimal = myReader("tb3_H09404")
                    Dim tb3_H09501 As Decimal = myReader("tb3_H09501")
                    Dim tb3_H09502 As Decimal = myReader("tb3_H09502")
                    Dim tb3_H09503 As Decimal = myReader("tb3_H09503")
                    Dim tb3_H09504 As Decimal = myReader("tb3_H09504")

                    ' Rows 93 to 95 become row 96 (H096xx) of 様式21HF13.
                    Dim tb93_ANS1 As Decimal = tb3_H09301 + tb3_H09401 + tb3_H09501
                    Dim tb93_ANS2 As Decimal = tb3_H09302 + tb3_H09402 + tb3_H09502
                    Dim tb93_ANS3 As Decimal = tb3_H09303 + tb3_H09403 + tb3_H09503
                    Dim tb93_ANS4 As Decimal = tb3_H09304 + tb3_H09404 + tb3_H09504

                    ' Rows 17 to 19 feed both the row-20 subtotal and the H017I to H019I totals.
                    Dim tb1_H01701 As Decimal = myReader("tb1_H01701")
                    Dim tb1_H01702 As Decimal = myReader("tb1_H01702")
                    Dim tb1_H01703 As Decimal = myReader("tb1_H01703")
                    Dim tb1_H01704 As Decimal = myReader("tb1_H01704")
                    Dim tb1_H01801 As Decimal = myReader("tb1_H01801")
                    Dim tb1_H01802 As Decimal = myReader("tb1_H01802")
                    Dim tb1_H01803 As Decimal = myReader("tb1_H01803")
                    Dim tb1_H01804 As Decimal = myReader("tb1_H01804")
                    Dim tb1_H01901 As Decimal = myReader("tb1_H01901")
                    Dim tb1_H01902 As Decimal = myReader("tb1_H01902")
                    Dim tb1_H01903 As Decimal = myReader("tb1_H01903")
                    Dim tb1_H01904 As Decimal = myReader("tb1_H01904")

                    ' Rows 17 to 19 become row 20 (H020xx).
                    Dim tb19_ANS1 As Decimal = tb1_H01701 + tb1_H01801 + tb1_H01901
                    Dim tb19_ANS2 As Decimal = tb1_H01702 + tb1_H01802 + tb1_H01902
                    Dim tb19_ANS3 As Decimal = tb1_H01703 + tb1_H01803 + tb1_H01903
                    Dim tb19_ANS4 As Decimal = tb1_H01704 + tb1_H01804 + tb1_H01904

                    ' These numerators are read from 様式21HF2, not from the 様式21HF12 row updated
                    ' below. That means this pass's recomputed H056xx and H060xx values do not
                    ' feed the percentages. Each Refer2 call is a separate lookup keyed on the
                    ' current row's year, prefecture and insurer.
                    Dim tb11_ANS1 As Decimal = Refer2("様式21HF2", "H05601+H05701",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    ' Every Refer2 and Refer call in this loop, except the 算定省令 lookup, builds the
                    ' same year, prefecture and insurer condition inline. A change to how rows are
                    ' keyed must be repeated in each of them.
                    Dim tb11_ANS2 As Decimal = Refer2("様式21HF2", "H05602+H05702",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    Dim tb11_ANS3 As Decimal = Refer2("様式21HF2", "H05603+H05703",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    Dim tb11_ANS4 As Decimal = Refer2("様式21HF2", "H05604+H05704",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")

                    ' For each column the denominator is rows 56+57+58+59 minus row 60, all from
                    ' 様式21HF2.
                    Dim tb11_BUNMO1 As Decimal = Refer2("様式21HF2", "H05601+H05701+H05801+H05901-H06001",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    ' Worked example for one column: H05601=40, H05701=20, H05801=10, H05901=5 and
                    ' H06001=15 give a denominator of 40+20+10+5-15 = 60. The matching numerator,
                    ' 40+20 = 60, then yields 100 percent.
                    Dim tb11_BUNMO2 As Decimal = Refer2("様式21HF2", "H05602+H05702+H05802+H05902-H06002",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    Dim tb11_BUNMO3 As Decimal = Refer2("様式21HF2", "H05603+H05703+H05803+H05903-H06003",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    Dim tb11_BUNMO4 As Decimal = Refer2("様式21HF2", "H05604+H05704+H05804+H05904-H06004",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")

                    ' The result is rounded to a whole percent with halves away from zero. For
                    ' example, 45/60 gives 75, and 12.5 gives 13 where the default banker's
                    ' rounding would give 12. An exact zero denominator yields 0 instead of a
                    ' DivideByZeroException.
                    Dim tb1_H02201 As Decimal = If(tb11_BUNMO1 = 0, 0, Math.Round((tb11_ANS1 / tb11_BUNMO1) * 100, 0, MidpointRounding.AwayFromZero))
                    ' Each of the four columns is computed independently, so a zero denominator in
                    ' one column gives 0 for that column only. The other columns keep their
                    ' computed percentages.
                    Dim tb1_H02202 As Decimal = If(tb11_BUNMO2 = 0, 0, Math.Round((tb11_ANS2 / tb11_BUNMO2) * 100, 0, MidpointRounding.AwayFromZero))
                    Dim tb1_H02203 As Decimal = If(tb11_BUNMO3 = 0, 0, Math.Round((tb11_ANS3 / tb11_BUNMO3) * 100, 0, MidpointRounding.AwayFromZero))
                    Dim tb1_H02204 As Decimal = If(tb11_BUNMO4 = 0, 0, Math.Round((tb11_ANS4 / tb11_BUNMO4) * 100, 0, MidpointRounding.AwayFromZero))

                    ' 様式21HF12 rows 53 to 55 feed the row-56 subtotal and the H053I to H055I
                    ' totals. Those written values are not the 様式21HF2 figures used for the
                    ' percentages above.
                    Dim tb2_H05301 As Decimal = myReader("tb2_H05301")
                    Dim tb2_H05302 As Decimal = myReader("tb2_H05302")
                    Dim tb2_H05303 As Decimal = myReader("tb2_H05303")
                    Dim tb2_H05304 As Decimal = myReader("tb2_H05304")
                    Dim tb2_H05401 As Decimal = myReader("tb2_H05401")
                    Dim tb2_H05402 As Decimal = myReader("tb2_H05402")
                    Dim tb2_H05403 As Decimal = myReader("tb2_H05403")
                    Dim tb2_H05404 As Decimal = myReader("tb2_H05404")
                    Dim tb2_H05501 As Decimal = myReader("tb2_H05501")
                    Dim tb2_H05502 As Decimal = myReader("tb2_H05502")
                    Dim tb2_H05503 As Decimal = myReader("tb2_H05503")
                    Dim tb2_H05504 As Decimal = myReader("tb2_H05504")

                    ' Rows 53 to 55 become row 56 (H056xx) of 様式21HF12.
                    Dim tb25_ANS1 As Decimal = tb2_H05301 + tb2_H05401 + tb2_H05501
                    Dim tb25_ANS2 As Decimal = tb2_H05302 + tb2_H05402 + tb2_H05502
                    Dim tb25_ANS3 As Decimal = tb2_H05303 + tb2_H05403 + tb2_H05503
                    Dim tb25_ANS4 As Decimal = tb2_H05304 + tb2_H05404 + tb2_H05504

                    ' 様式21HF12 rows 63 to 65 feed the row-66 subtotal and the H063I to H065I
                    ' totals.
                    Dim tb2_H06301 As Decimal = myReader("tb2_H06301")
                    Dim tb2_H06302 As Decimal = myReader("tb2_H06302")
                    Dim tb2_H06303 As Decimal = myReader("tb2_H06303")
                    Dim tb2_H06304 As Decimal = myReader("tb2_H06304")
                    Dim tb2_H06401 As Decimal = myReader("tb2_H06401")
                    Dim tb2_H06402 As Decimal = myReader("tb2_H06402")
                    Dim tb2_H06403 As Decimal = myReader("tb2_H06403")
                    Dim tb2_H06404 As Decimal = myReader("tb2_H06404")
                    Dim tb2_H06501 As Decimal = myReader("tb2_H06501")
                    Dim tb2_H06502 As Decimal = myReader("tb2_H06502")
                    Dim tb2_H06503 As Decimal = myReader("tb2_H06503")
                    Dim tb2_H06504 As Decimal = myReader("tb2_H06504")

                    ' The W suffix keeps these distinct from tb26_ANS1..4. Those hold rows 23 to
                    ' 25 for row 26, while these hold rows 63 to 65 for row 66 (H066xx).
                    Dim tb26_ANS1W As Decimal = tb2_H06301 + tb2_H06401 + tb2_H06501
                    Dim tb26_ANS2W As Decimal = tb2_H06302 + tb2_H06402 + tb2_H06502
                    Dim tb26_ANS3W As Decimal = tb2_H06303 + tb2_H06403 + tb2_H06503
                    Dim tb26_ANS4W As Decimal = tb2_H06304 + tb2_H06404 + tb2_H06504

                    ' 様式21HF13 rows 113 to 115 feed the row-116 subtotal and the H113I to H115I
                    ' totals.
                    Dim tb3_H11301 As Decimal = myReader("tb3_H11301")
                    Dim tb3_H11302 As Decimal = myReader("tb3_H11302")
                    Dim tb3_H11303 As Decimal = myReader("tb3_H11303")
                    Dim tb3_H11304 As Decimal = myReader("tb3_H11304")
                    Dim tb3_H11401 As Decimal = myReader("tb3_H11401")
                    Dim tb3_H11402 As Decimal = myReader("tb3_H11402")
                    Dim tb3_H11403 As Decimal = myReader("tb3_H11403")
                    Dim tb3_H11404 As Decimal = myReader("tb3_H11404")
                    Dim tb3_H11501 As Decimal = myReader("tb3_H11501")
                    Dim tb3_H11502 As Decimal = myReader("tb3_H11502")
                    Dim tb3_H11503 As Decimal = myReader("tb3_H11503")
                    Dim tb3_H11504 As Decimal = myReader("tb3_H11504")

                    ' Rows 113 to 115 become row 116 (H116xx) of 様式21HF13.
                    Dim tb116_ANS1 As Decimal = tb3_H11301 + tb3_H11401 + tb3_H11501
                    Dim tb116_ANS2 As Decimal = tb3_H11302 + tb3_H11402 + tb3_H11502
                    Dim tb116_ANS3 As Decimal = tb3_H11303 + tb3_H11403 + tb3_H11503
                    Dim tb116_ANS4 As Decimal = tb3_H11304 + tb3_H11404 + tb3_H11504

                    ' 様式21HF12 rows 57 to 59 feed the row-60 subtotal and the H057I to H059I
                    ' totals.
                    Dim tb2_H05701 As Decimal = myReader("tb2_H05701")
                    Dim tb2_H05702 As Decimal = myReader("tb2_H05702")
                    Dim tb2_H05703 As Decimal = myReader("tb2_H05703")
                    Dim tb2_H05704 As Decimal = myReader("tb2_H05704")
                    Dim tb2_H05801 As Decimal = myReader("tb2_H05801")
                    Dim tb2_H05802 As Decimal = myReader("tb2_H05802")
                    Dim tb2_H05803 As Decimal = myReader("tb2_H05803")
                    Dim tb2_H05804 As Decimal = myReader("tb2_H05804")
                    Dim tb2_H05901 As Decimal = myReader("tb2_H05901")
                    Dim tb2_H05902 As Decimal = myReader("tb2_H05902")
                    Dim tb2_H05903 As Decimal = myReader("tb2_H05903")
                    Dim tb2_H05904 As Decimal = myReader("tb2_H05904")

                    ' Rows 57 to 59 become row 60 (H060xx), despite the generic name.
                    Dim tb2_ANS1 As Decimal = tb2_H05701 + tb2_H05801 + tb2_H05901
                    Dim tb2_ANS2 As Decimal = tb2_H05702 + tb2_H05802 + tb2_H05902
                    Dim tb2_ANS3 As Decimal = tb2_H05703 + tb2_H05803 + tb2_H05903
                    Dim tb2_ANS4 As Decimal = tb2_H05704 + tb2_H05804 + tb2_H05904

                    ' The whole-row percentage adds the 様式21HF2 and 様式21HF2N totals before
                    ' dividing. It is therefore a ratio of sums, not an average of the four column
                    ' percentages. For example, numerators 30+10=40 over denominators 50+30=80
                    ' give 50.
                    Dim tb27_BUNSI As Decimal = Refer2("様式21HF2", "H056I+H057I",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "") _
                                      + Refer2("様式21HF2N", "H056I+H057I",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")
                    ' Because the two tables' denominators are added before the zero test, the
                    ' combined percentage falls back to 0 only when the sum is zero. For example,
                    ' 0 from 様式21HF2 and 40 from 様式21HF2N still divides by 40.
                    Dim tb27_BUNMO As Decimal = Refer2("様式21HF2", "H056I+H057I+H058I+H059I-H060I",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "") _
                                      + Refer2("様式21HF2N", "H056I+H057I+H058I+H059I-H060I",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, "")

                    ' This uses the same rounding and zero guard as H02201 to H02204.
                    Dim tb1_H02204W As Decimal = If(tb27_BUNMO = 0, 0, Math.Round((tb27_BUNSI / tb27_BUNMO) * 100, 0, MidpointRounding.AwayFromZero))

                    ' H01001 to H01004 are copied as text from the matching 様式21HF2 row, with
                    ' quotes doubled so the value stays one literal.
                    strSQL = "UPDATE 様式21HF1 SET "
                    ' Each of H01001 to H01004 is its own Refer lookup on the same key. The result
                    ' is passed through Replace, so it is handled as text and always written back
                    ' quoted.
                    strSQL &= " H01001 =  '" & Replace(Refer("様式21HF2", "H01001",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"
                    strSQL &= ",H01002 =  '" & Replace(Refer("様式21HF2", "H01002",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"
                    strSQL &= ",H01003 =  '" & Replace(Refer("様式21HF2", "H01003",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"
                    strSQL &= ",H01004 =  '" & Replace(Refer("様式21HF2", "H01004",
                                            "年度 = '" & tb1_年度 & "'" _
                                      & " And " & "都道府県番号 = " & tb1_都道府県番号 _
                                      & " And " & "保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"
                    ' The computed subtotals and percentages are written next; the stored source
                    ' rows are left unchanged.
                    strSQL &= ",H01601 =  " & tb16_ANS1
                    ' The subtotals are appended with &, so each Decimal becomes text in its
                    ' default string form inside the SQL.
                    strSQL &= ",H01602 =  " & tb16_ANS2
                    strSQL &= ",H01603 =  " & tb16_ANS3
                    strSQL &= ",H01604 =  " & tb16_ANS4
                    ' The row-20 values come from variables named after row 19. For example,
                    ' tb19_ANS2 is H01702+H01802+H01902.
                    strSQL &= ",H02001 =  " & tb19_ANS1
                    strSQL &= ",H02002 =  " & tb19_ANS2
                    strSQL &= ",H02003 =  " & tb19_ANS3
                    strSQL &= ",H02004 =  " & tb19_ANS4
                    ' These four columns receive percentages derived from 様式21HF2, not from any
                    ' value in this joined row. Editing 様式21HF1 therefore never changes them.
                    strSQL &= ",H02201 =  " & tb1_H02201
                    strSQL &= ",H02202 =  " & tb1_H02202
                    strSQL &= ",H02203 =  " & tb1_H02203
                    strSQL &= ",H02204 =  " & tb1_H02204
                    ' VB's arithmetic + binds tighter than &, so the four values are summed before
                    ' being appended. For example, 1, 2, 3 and 4 append as 10; joining them with &
                    ' would append "1234" instead.
                    strSQL &= ",H011I =  " & tb1_H01101 + tb1_H01102 + tb1_H01103 + tb1_H01104
                    strSQL &= ",H012I =  " & tb1_H01201 + tb1_H01202 + tb1_H01203 + tb1_H01204
                    strSQL &= ",H013I =  " & tb1_H01301 + tb1_H01302 + tb1_H01303 + tb1_H01304
                    strSQL &= ",H014I =  " & tb1_H01401 + tb1_H01402 + tb1_H01403 + tb1_H01404
                    strSQL &= ",H015I =  " & tb1_H01501 + tb1_H01502 + tb1_H01503 + tb1_H01504
                    ' H016I sums the row-16 subtotals just computed, so it equals
                    ' H013I+H014I+H015I written in this same statement.
                    strSQL &= ",H016I =  " & tb16_ANS1 + tb16_ANS2 + tb16_ANS3 + tb16_ANS4
                    ' Rows 17 to 19 are totalled straight from the values read earlier in this
                    ' iteration.
                    strSQL &= ",H017I =  " & tb1_H01701 + tb1_H01702 + tb1_H01703 + tb1_H01704
                    strSQL &= ",H018I =  " & tb1_H01801 + tb1_H01802 + tb1_H01803 + tb1_H01804
                    strSQL &= ",H019I =  " & tb1_H01901 + tb1_H01902 + tb1_H01903 + tb1_H01904
                    ' H020I sums the row-20 subtotals, so it always matches H017I+H018I+H019I as
                    ' written in this same statement.
                    strSQL &= ",H020I =  " & tb19_ANS1 + tb19_ANS2 + tb19_ANS3 + tb19_ANS4
                    strSQL &= ",H022I =  " & tb1_H02204W
                    ' 省令8条 comes from 算定省令.基盤, keyed by NENDO/TCD/HCD for the same year,
                    ' prefecture and insurer.
                    strSQL &= ",省令8条 =  '" & Replace(Refer("算定省令", "基盤",
                                            "NENDO = '" & tb1_年度 & "'" _
                                      & " And " & "TCD = " & tb1_都道府県番号 _
                                      & " And " & "HCD = " & tb1_保険者番号, ""), "'", "''") & "'"
                    ' The update targets exactly the row fetched in the join, by its PKSEQ, rather
                    ' than by year, prefecture and insurer.
                    strSQL += " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    ' Three updates run for each fetched row before the next Read. Nothing here
                    ' rolls back rows already written when a later statement or row fails.
                    db.ExecuteSql(strSQL)

                    ' Row 26, 56, 66 and 60 subtotals and the four-column totals go back to
                    ' 様式21HF12.
                    strSQL = "UPDATE 様式21HF12 SET "
                    ' Row 26 of 様式21HF12 receives the tb26_ANS subtotals of rows 23 to 25.
                    strSQL &= " H02601 =  " & tb26_ANS1
                    strSQL &= ",H02602 =  " & tb26_ANS2
                    strSQL &= ",H02603 =  " & tb26_ANS3
                    strSQL &= ",H02604 =  " & tb26_ANS4
                    ' The variables named tb25 hold the row-56 subtotals. They come from rows 53
                    ' to 55, so the digits in these names do not match the rows they hold.
                    strSQL &= ",H05601 =  " & tb25_ANS1
                    strSQL &= ",H05602 =  " & tb25_ANS2
                    strSQL &= ",H05603 =  " & tb25_ANS3
                    strSQL &= ",H05604 =  " & tb25_ANS4
                    ' The W variants hold the row-66 subtotals from rows 63 to 65. Swapping them
                    ' with tb26_ANS1 to tb26_ANS4 would write row 26 data into row 66.
                    strSQL &= ",H06601 =  " & tb26_ANS1W
                    strSQL &= ",H06602 =  " & tb26_ANS2W
                    strSQL &= ",H06603 =  " & tb26_ANS3W
                    strSQL &= ",H06604 =  " & tb26_ANS4W
                    ' tb2_ANS1 to tb2_ANS4 hold the row-60 subtotals built from rows 57 to 59.
                    strSQL &= ",H06001 =  " & tb2_ANS1
                    strSQL &= ",H06002 =  " & tb2_ANS2
                    strSQL &= ",H06003 =  " & tb2_ANS3
                    strSQL &= ",H06004 =  " & tb2_ANS4
                    strSQL &= ",H023I =  " & tb2_H02301 + tb2_H02302 + tb2_H02303 + tb2_H02304
                    strSQL &= ",H024I =  " & tb2_H02401 + tb2_H02402 + tb2_H02403 + tb2_H02404
                    strSQL &= ",H025I =  " & tb2_H02501 + tb2_H02502 + tb2_H02503 + tb2_H02504
                    ' H026I sums the row-26 subtotals, so it equals H023I+H024I+H025I in this
                    ' statement.
                    strSQL &= ",H026I =  " & tb26_ANS1 + tb26_ANS2 + tb26_ANS3 + tb26_ANS4
                    strSQL &= ",H053I =  " & tb2_H05301 + tb2_H05302 + tb2_H05303 + tb2_H05304
                    strSQL &= ",H054I =  " & tb2_H05401 + tb2_H05402 + tb2_H05403 + tb2_H05404
                    strSQL &= ",H055I =  " & tb2_H05501 + tb2_H05502 + tb2_H05503 + tb2_H05504
                    ' H056I equals H053I+H054I+H055I because it is summed from the tb25 subtotals.
                    strSQL &= ",H056I =  " & tb25_ANS1 + tb25_ANS2 + tb25_ANS3 + tb25_ANS4
                    strSQL &= ",H063I =  " & tb2_H06301 + tb2_H06302 + tb2_H06303 + tb2_H06304
                    strSQL &= ",H064I =  " & tb2_H06401 + tb2_H06402 + tb2_H06403 + tb2_H06404
                    strSQL &= ",H065I =  " & tb2_H06501 + tb2_H06502 + tb2_H06503 + tb2_H06504
                    ' H066I equals H063I+H064I+H065I by the same construction from the W
                    ' subtotals.
                    strSQL &= ",H066I =  " & tb26_ANS1W + tb26_ANS2W + tb26_ANS3W + tb26_ANS4W
                    strSQL &= ",H057I =  " & tb2_H05701 + tb2_H05702 + tb2_H05703 + tb2_H05704
                    strSQL &= ",H058I =  " & tb2_H05801 + tb2_H05802 + tb2_H05803 + tb2_H05804
                    strSQL &= ",H059I =  " & tb2_H05901 + tb2_H05902 + tb2_H05903 + tb2_H05904
                    ' H060I equals H057I+H058I+H059I. The order of assignments in the SET list has
                    ' no effect on the result.
                    strSQL &= ",H060I =  " & tb2_ANS1 + tb2_ANS2 + tb2_ANS3 + tb2_ANS4
                    ' The 様式21HF12 row is addressed by its own PKSEQ from the joined result. That
                    ' value is read from the reader while it still sits on the current row.
                    strSQL += " where PKSEQ = " & myReader("tb2_PKSEQ") & ";"
                    ' This is the second of the three updates for this insurer. An exception here
                    ' goes to the Catch and stops all remaining rows.
                    db.ExecuteSql(strSQL)

                    ' Row 96 and 116 subtotals and their totals go back to 様式21HF13.
                    strSQL = "UPDATE 様式21HF13 SET "
                    ' The row-96 subtotals come from variables named after row 93, the first of
                    ' the three source rows.
                    strSQL &= " H09601 =  " & tb93_ANS1
                    strSQL &= ",H09602 =  " & tb93_ANS2
                    strSQL &= ",H09603 =  " & tb93_ANS3
                    strSQL &= ",H09604 =  " & tb93_ANS4
                    ' Row 116 receives the tb116_ANS subtotals of rows 113 to 115.
                    strSQL &= ",H11601 =  " & tb116_ANS1
                    strSQL &= ",H11602 =  " & tb116_ANS2
                    strSQL &= ",H11603 =  " & tb116_ANS3
                    strSQL &= ",H11604 =  " & tb116_ANS4
                    strSQL &= ",H093I =  " & tb3_H09301 + tb3_H09302 + tb3_H09303 + tb3_H09304
                    strSQL &= ",H094I =  " & tb3_H09401 + tb3_H09402 + tb3_H09403 + tb3_H09404
                    strSQL &= ",H095I =  " & tb3_H09501 + tb3_H09502 + tb3_H09503 + tb3_H09504
                    ' H096I equals H093I+H094I+H095I because it is summed from the row-96
                    ' subtotals.
                    strSQL &= ",H096I =  " & tb93_ANS1 + tb93_ANS2 + tb93_ANS3 + tb93_ANS4
                    strSQL &= ",H113I =  " & tb3_H11301 + tb3_H11302 + tb3_H11303 + tb3_H11304
                    strSQL &= ",H114I =  " & tb3_H11401 + tb3_H11402 + tb3_H11403 + tb3_H11404
                    strSQL &= ",H115I =  " & tb3_H11501 + tb3_H11502 + tb3_H11503 + tb3_H11504
                    ' H116I equals H113I+H114I+H115I by the same construction.
                    strSQL &= ",H116I =  " & tb116_ANS1 + tb116_ANS2 + tb116_ANS3 + tb116_ANS4
                    ' The 様式21HF13 row is addressed by the tb3 PKSEQ from the same joined row,
                    ' which keeps all three updates on one insurer.
                    strSQL += " where PKSEQ = " & myReader("tb3_PKSEQ") & ";"
                    ' This is the last statement for the current insurer. Control then returns to
                    ' Read for the next joined row.
                    db.ExecuteSql(strSQL)

                End While

            End If

            ' This is also reached when no rows matched, so True does not mean anything was
            ' updated.
            retValue = True

        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基021F1更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure. It is still Nothing when
            ' ExecuteSql2 itself threw.
            If myReader IsNot Nothing Then
                ' Disposing the reader also closes it, releasing the open select even when an
                ' update in the loop threw partway through.
                myReader.Dispose()
            End If
        End Try

        ' This is reached only on normal completion, since the Catch always throws. By this point
        ' retValue has been set to True.
        Return retValue

    End Function

End Class
