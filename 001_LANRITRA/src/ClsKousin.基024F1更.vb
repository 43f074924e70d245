Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Partial Public Class ClsKousin

    '-----------------------------------------------------------------------------------------------------
    '　　機能：　全集計処理及び更新処理
    '　　引数：　gikbn1　0：指定保険者のみ、1：保険者マスタで選択された保険者
    ' 戻り値：　True：成功（失敗時は例外）
    '-----------------------------------------------------------------------------------------------------
    Public Function 基024F1更(gikbn1 As Integer) As Boolean
        ' For each matching insurer, this derives the sum rows, the four-column totals and the 022
        ' percentages. It then updates 様式24HF01, 様式24HF012 and 様式24HF013 in that order, with one
        ' statement per table.
        Dim dwH As OdbcDataReader = Nothing
        ' rtn stays False until the loop has run to completion, and it is set True only on that
        ' normal path. The Catch block always rethrows, so the value returned after Finally is the
        ' one set by the success path.
        Dim rtn As Boolean = False
        ' wstr accumulates the whole SELECT text piece by piece before it is sent once to the
        ' reader. Every column is aliased with a tb1_, tb2_ or tb3_ prefix, and the reads below
        ' look columns up by exactly those alias names.
        Dim wstr As String

        ' A column read in the loop must appear in this select list under the alias the loop uses.
        ' Otherwise dwH.Item raises an error at run time for the first row, and the whole method
        ' fails through the Catch block.
        wstr = "select "
        ' Each of the three tables has its own PKSEQ. Each one is aliased separately so that every
        ' UPDATE later in the loop can target its own table's row without ambiguity.
        wstr = wstr & " tb1.PKSEQ as tb1_PKSEQ"
        wstr = wstr & ",tb2.PKSEQ as tb2_PKSEQ"
        wstr = wstr & ",tb3.PKSEQ as tb3_PKSEQ"
        ' The year, prefecture and insurer number come from tb1 only. The join conditions
        ' guarantee that tb2 and tb3 carry the same three values for the same result row.
        wstr = wstr & ",tb1.年度 as tb1_年度"
        wstr = wstr & ",tb1.都道府県番号 as tb1_都道府県番号"
        wstr = wstr & ",tb1.保険者番号 as tb1_保険者番号"
        wstr = wstr & ",tb1.H01001 as tb1_H01001"
        wstr = wstr & ",tb1.H01002 as tb1_H01002"
        wstr = wstr & ",tb1.H01003 as tb1_H01003"
        wstr = wstr & ",tb1.H01004 as tb1_H01004"
        wstr = wstr & ",tb1.H01101 as tb1_H01101"
        wstr = wstr & ",tb1.H01102 as tb1_H01102"
        wstr = wstr & ",tb1.H01103 as tb1_H01103"
        wstr = wstr & ",tb1.H01104 as tb1_H01104"
        wstr = wstr & ",tb1.H01201 as tb1_H01201"
        wstr = wstr & ",tb1.H01202 as tb1_H01202"
        wstr = wstr & ",tb1.H01203 as tb1_H01203"
        wstr = wstr & ",tb1.H01204 as tb1_H01204"
        wstr = wstr & ",tb1.H01301 as tb1_H01301"
        wstr = wstr & ",tb1.H01302 as tb1_H01302"
        wstr = wstr & ",tb1.H01303 as tb1_H01303"
        wstr = wstr & ",tb1.H01304 as tb1_H01304"
        wstr = wstr & ",tb1.H01401 as tb1_H01401"
        wstr = wstr & ",tb1.H01402 as tb1_H01402"
        wstr = wstr & ",tb1.H01403 as tb1_H01403"
        wstr = wstr & ",tb1.H01404 as tb1_H01404"
        wstr = wstr & ",tb1.H01501 as tb1_H01501"
        wstr = wstr & ",tb1.H01502 as tb1_H01502"
        wstr = wstr & ",tb1.H01503 as tb1_H01503"
        wstr = wstr & ",tb1.H01504 as tb1_H01504"
        wstr = wstr & ",tb1.H01601 as tb1_H01601"
        wstr = wstr & ",tb1.H01602 as tb1_H01602"
        wstr = wstr & ",tb1.H01603 as tb1_H01603"
        wstr = wstr & ",tb1.H01604 as tb1_H01604"
        wstr = wstr & ",tb1.H01701 as tb1_H01701"
        wstr = wstr & ",tb1.H01702 as tb1_H01702"
        wstr = wstr & ",tb1.H01703 as tb1_H01703"
        wstr = wstr & ",tb1.H01704 as tb1_H01704"
        wstr = wstr & ",tb1.H01801 as tb1_H01801"
        wstr = wstr & ",tb1.H01802 as tb1_H01802"
        wstr = wstr & ",tb1.H01803 as tb1_H01803"
        wstr = wstr & ",tb1.H01804 as tb1_H01804"
        wstr = wstr & ",tb1.H01901 as tb1_H01901"
        wstr = wstr & ",tb1.H01902 as tb1_H01902"
        wstr = wstr & ",tb1.H01903 as tb1_H01903"
        wstr = wstr & ",tb1.H01904 as tb1_H01904"
        wstr = wstr & ",tb1.H02001 as tb1_H02001"
        wstr = wstr & ",tb1.H02002 as tb1_H02002"
        wstr = wstr & ",tb1.H02003 as tb1_H02003"
        wstr = wstr & ",tb1.H02004 as tb1_H02004"
        wstr = wstr & ",tb1.H02201 as tb1_H02201"
        wstr = wstr & ",tb1.H02202 as tb1_H02202"
        wstr = wstr & ",tb1.H02203 as tb1_H02203"
        wstr = wstr & ",tb1.H02204 as tb1_H02204"
        wstr = wstr & ",tb1.H04101 as tb1_H04101"
        wstr = wstr & ",tb1.H04102 as tb1_H04102"
        wstr = wstr & ",tb1.H04103 as tb1_H04103"
        wstr = wstr & ",tb1.H04104 as tb1_H04104"
        wstr = wstr & ",tb1.H011I as tb1_H011I"
        wstr = wstr & ",tb1.H012I as tb1_H012I"
        wstr = wstr & ",tb1.H013I as tb1_H013I"
        wstr = wstr & ",tb1.H014I as tb1_H014I"
        wstr = wstr & ",tb1.H015I as tb1_H015I"
        wstr = wstr & ",tb1.H016I as tb1_H016I"
        wstr = wstr & ",tb1.H017I as tb1_H017I"
        wstr = wstr & ",tb1.H018I as tb1_H018I"
        wstr = wstr & ",tb1.H019I as tb1_H019I"
        wstr = wstr & ",tb1.H020I as tb1_H020I"
        wstr = wstr & ",tb1.H022I as tb1_H022I"
        wstr = wstr & ",tb1.省令8条 as tb1_省令8条"
        ' The tb2 block lists rows 023 to 026 and 053 to 066 of 様式24HF012 in the same four-column
        ' layout, followed by that table's row totals.
        wstr = wstr & ",tb2.H02301 as tb2_H02301"
        wstr = wstr & ",tb2.H02302 as tb2_H02302"
        wstr = wstr & ",tb2.H02303 as tb2_H02303"
        wstr = wstr & ",tb2.H02304 as tb2_H02304"
        wstr = wstr & ",tb2.H02401 as tb2_H02401"
        wstr = wstr & ",tb2.H02402 as tb2_H02402"
        wstr = wstr & ",tb2.H02403 as tb2_H02403"
        wstr = wstr & ",tb2.H02404 as tb2_H02404"
        wstr = wstr & ",tb2.H02501 as tb2_H02501"
        wstr = wstr & ",tb2.H02502 as tb2_H02502"
        wstr = wstr & ",tb2.H02503 as tb2_H02503"
        wstr = wstr & ",tb2.H02504 as tb2_H02504"
        wstr = wstr & ",tb2.H02601 as tb2_H02601"
        wstr = wstr & ",tb2.H02602 as tb2_H02602"
        wstr = wstr & ",tb2.H02603 as tb2_H02603"
        wstr = wstr & ",tb2.H02604 as tb2_H02604"
        wstr = wstr & ",tb2.H05301 as tb2_H05301"
        wstr = wstr & ",tb2.H05302 as tb2_H05302"
        wstr = wstr & ",tb2.H05303 as tb2_H05303"
        wstr = wstr & ",tb2.H05304 as tb2_H05304"
        wstr = wstr & ",tb2.H05401 as tb2_H05401"
        wstr = wstr & ",tb2.H05402 as tb2_H05402"
        wstr = wstr & ",tb2.H05403 as tb2_H05403"
        wstr = wstr & ",tb2.H05404 as tb2_H05404"
        wstr = wstr & ",tb2.H05501 as tb2_H05501"
        wstr = wstr & ",tb2.H05502 as tb2_H05502"
        wstr = wstr & ",tb2.H05503 as tb2_H05503"
        wstr = wstr & ",tb2.H05504 as tb2_H05504"
        wstr = wstr & ",tb2.H05601 as tb2_H05601"
        wstr = wstr & ",tb2.H05602 as tb2_H05602"
        wstr = wstr & ",tb2.H05603 as tb2_H05603"
        wstr = wstr & ",tb2.H05604 as tb2_H05604"
        wstr = wstr & ",tb2.H05701 as tb2_H05701"
        wstr = wstr & ",tb2.H05702 as tb2_H05702"
        wstr = wstr & ",tb2.H05703 as tb2_H05703"
        wstr = wstr & ",tb2.H05704 as tb2_H05704"
        wstr = wstr & ",tb2.H05801 as tb2_H05801"
        wstr = wstr & ",tb2.H05802 as tb2_H05802"
        wstr = wstr & ",tb2.H05803 as tb2_H05803"
        wstr = wstr & ",tb2.H05804 as tb2_H05804"
        wstr = wstr & ",tb2.H05901 as tb2_H05901"
        wstr = wstr & ",tb2.H05902 as tb2_H05902"
        wstr = wstr & ",tb2.H05903 as tb2_H05903"
        wstr = wstr & ",tb2.H05904 as tb2_H05904"
        wstr = wstr & ",tb2.H06001 as tb2_H06001"
        wstr = wstr & ",tb2.H06002 as tb2_H06002"
        wstr = wstr & ",tb2.H06003 as tb2_H06003"
        wstr = wstr & ",tb2.H06004 as tb2_H06004"
        wstr = wstr & ",tb2.H06301 as tb2_H06301"
        wstr = wstr & ",tb2.H06302 as tb2_H06302"
        wstr = wstr & ",tb2.H06303 as tb2_H06303"
        wstr = wstr & ",tb2.H06304 as tb2_H06304"
        wstr = wstr & ",tb2.H06401 as tb2_H06401"
        wstr = wstr & ",tb2.H06402 as tb2_H06402"
        wstr = wstr & ",tb2.H06403 as tb2_H06403"
        wstr = wstr & ",tb2.H06404 as tb2_H06404"
        wstr = wstr & ",tb2.H06501 as tb2_H06501"
        wstr = wstr & ",tb2.H06502 as tb2_H06502"
        wstr = wstr & ",tb2.H06503 as tb2_H06503"
        wstr = wstr & ",tb2.H06504 as tb2_H06504"
        wstr = wstr & ",tb2.H06601 as tb2_H06601"
        wstr = wstr & ",tb2.H06602 as tb2_H06602"
        wstr = wstr & ",tb2.H06603 as tb2_H06603"
        wstr = wstr & ",tb2.H06604 as tb2_H06604"
        wstr = wstr & ",tb2.H023I as tb2_H023I"
        wstr = wstr & ",tb2.H024I as tb2_H024I"
        wstr = wstr & ",tb2.H025I as tb2_H025I"
        wstr = wstr & ",tb2.H026I as tb2_H026I"
        wstr = wstr & ",tb2.H053I as tb2_H053I"
        wstr = wstr & ",tb2.H054I as tb2_H054I"
        wstr = wstr & ",tb2.H055I as tb2_H055I"
        wstr = wstr & ",tb2.H056I as tb2_H056I"
        wstr = wstr & ",tb2.H057I as tb2_H057I"
        wstr = wstr & ",tb2.H058I as tb2_H058I"
        wstr = wstr & ",tb2.H059I as tb2_H059I"
        wstr = wstr & ",tb2.H060I as tb2_H060I"
        wstr = wstr & ",tb2.H063I as tb2_H063I"
        wstr = wstr & ",tb2.H064I as tb2_H064I"
        wstr = wstr & ",tb2.H065I as tb2_H065I"
        wstr = wstr & ",tb2.H066I as tb2_H066I"
        ' The tb3 block covers rows 093 to 096, 113 to 116, 037 to 040 and 077 to 080 of
        ' 様式24HF013, and then their totals.
        wstr = wstr & ",tb3.H09301 as tb3_H09301"
        wstr = wstr & ",tb3.H09302 as tb3_H09302"
        wstr = wstr & ",tb3.H09303 as tb3_H09303"
        wstr = wstr & ",tb3.H09304 as tb3_H09304"
        wstr = wstr & ",tb3.H09401 as tb3_H09401"
        wstr = wstr & ",tb3.H09402 as tb3_H09402"
        wstr = wstr & ",tb3.H09403 as tb3_H09403"
        wstr = wstr & ",tb3.H09404 as tb3_H09404"
        wstr = wstr & ",tb3.H09501 as tb3_H09501"
        wstr = wstr & ",tb3.H09502 as tb3_H09502"
        wstr = wstr & ",tb3.H09503 as tb3_H09503"
        wstr = wstr & ",tb3.H09504 as tb3_H09504"
        wstr = wstr & ",tb3.H09601 as tb3_H09601"
        wstr = wstr & ",tb3.H09602 as tb3_H09602"
        wstr = wstr & ",tb3.H09603 as tb3_H09603"
        wstr = wstr & ",tb3.H09604 as tb3_H09604"
        wstr = wstr & ",tb3.H11301 as tb3_H11301"
        wstr = wstr & ",tb3.H11302 as tb3_H11302"
        wstr = wstr & ",tb3.H11303 as tb3_H11303"
        wstr = wstr & ",tb3.H11304 as tb3_H11304"
        wstr = wstr & ",tb3.H11401 as tb3_H11401"
        wstr = wstr & ",tb3.H11402 as tb3_H11402"
        wstr = wstr & ",tb3.H11403 as tb3_H11403"
        wstr = wstr & ",tb3.H11404 as tb3_H11404"
        wstr = wstr & ",tb3.H11501 as tb3_H11501"
        wstr = wstr & ",tb3.H11502 as tb3_H11502"
        wstr = wstr & ",tb3.H11503 as tb3_H11503"
        wstr = wstr & ",tb3.H11504 as tb3_H11504"
        wstr = wstr & ",tb3.H11601 as tb3_H11601"
        wstr = wstr & ",tb3.H11602 as tb3_H11602"
        wstr = wstr & ",tb3.H11603 as tb3_H11603"
        wstr = wstr & ",tb3.H11604 as tb3_H11604"
        wstr = wstr & ",tb3.H03701 as tb3_H03701"
        wstr = wstr & ",tb3.H03702 as tb3_H03702"
        wstr = wstr & ",tb3.H03703 as tb3_H03703"
        wstr = wstr & ",tb3.H03704 as tb3_H03704"
        wstr = wstr & ",tb3.H03801 as tb3_H03801"
        wstr = wstr & ",tb3.H03802 as tb3_H03802"
        wstr = wstr & ",tb3.H03803 as tb3_H03803"
        wstr = wstr & ",tb3.H03804 as tb3_H03804"
        wstr = wstr & ",tb3.H03901 as tb3_H03901"
        wstr = wstr & ",tb3.H03902 as tb3_H03902"
        wstr = wstr & ",tb3.H03903 as tb3_H03903"
        wstr = wstr & ",tb3.H03904 as tb3_H03904"
        wstr = wstr & ",tb3.H04001 as tb3_H04001"
        wstr = wstr & ",tb3.H04002 as tb3_H04002"
        wstr = wstr & ",tb3.H04003 as tb3_H04003"
        wstr = wstr & ",tb3.H04004 as tb3_H04004"
        wstr = wstr & ",tb3.H07701 as tb3_H07701"
        wstr = wstr & ",tb3.H07702 as tb3_H07702"
        wstr = wstr & ",tb3.H07703 as tb3_H07703"
        wstr = wstr & ",tb3.H07704 as tb3_H07704"
        wstr = wstr & ",tb3.H07801 as tb3_H07801"
        wstr = wstr & ",tb3.H07802 as tb3_H07802"
        wstr = wstr & ",tb3.H07803 as tb3_H07803"
        wstr = wstr & ",tb3.H07804 as tb3_H07804"
        wstr = wstr & ",tb3.H07901 as tb3_H07901"
        wstr = wstr & ",tb3.H07902 as tb3_H07902"
        wstr = wstr & ",tb3.H07903 as tb3_H07903"
        wstr = wstr & ",tb3.H07904 as tb3_H07904"
        wstr = wstr & ",tb3.H08001 as tb3_H08001"
        wstr = wstr & ",tb3.H08002 as tb3_H08002"
        wstr = wstr & ",tb3.H08003 as tb3_H08003"
        wstr = wstr & ",tb3.H08004 as tb3_H08004"
        wstr = wstr & ",tb3.H093I as tb3_H093I"
        wstr = wstr & ",tb3.H094I as tb3_H094I"
        wstr = wstr & ",tb3.H095I as tb3_H095I"
        wstr = wstr & ",tb3.H096I as tb3_H096I"
        wstr = wstr & ",tb3.H113I as tb3_H113I"
        wstr = wstr & ",tb3.H114I as tb3_H114I"
        wstr = wstr & ",tb3.H115I as tb3_H115I"
        wstr = wstr & ",tb3.H116I as tb3_H116I"
        wstr = wstr & ",tb3.H037I as tb3_H037I"
        wstr = wstr & ",tb3.H038I as tb3_H038I"
        wstr = wstr & ",tb3.H039I as tb3_H039I"
        wstr = wstr & ",tb3.H040I as tb3_H040I"
        wstr = wstr & ",tb3.H077I as tb3_H077I"
        wstr = wstr & ",tb3.H078I as tb3_H078I"
        wstr = wstr & ",tb3.H079I as tb3_H079I"
        wstr = wstr & ",tb3.H080I as tb3_H080I"
        ' 様式24HF01 is the driving table. The where clause filters only on its columns, and the
        ' other two tables contribute only rows that match its three-part key.
        wstr = wstr & " from 様式24HF01 as tb1"
        ' These are inner joins. An insurer with a 様式24HF01 row but no matching row in 様式24HF012
        ' or 様式24HF013 drops out of the result, and none of its three tables is recalculated.
        wstr = wstr & " inner join 様式24HF012 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' If the same year, prefecture and insurer key had several rows in 様式24HF012 or 様式24HF013,
        ' the join would yield one result row per combination. The loop would then run its three
        ' UPDATEs once for each of those rows.
        wstr = wstr & " inner join 様式24HF013 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' gikbn1 is written into the SQL as a literal, so the database picks the branch. 0 keeps
        ' only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1 keeps every insurer whose 保険者マスタ row for the same
        ' TCD and HCD has SEL = 1. Any other value matches neither branch, so no row is read,
        ' nothing is updated and the method still returns True. In both modes the year always
        ' comes from gﾈﾝﾄﾞ and the prefecture from gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.
        wstr = wstr & "  where tb1.年度 =  '" & QuoteText024(gﾈﾝﾄﾞ) & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " and " & " (( " & gikbn1.ToString() & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" & "  or  ( " & gikbn1.ToString() & "= 1 " & " and  " & " (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 " & " and  HCD = tb1.保険者番号)  = 1)) "

        ' The Try block covers both the query and every per-row UPDATE. A failure anywhere,
        ' including halfway through the loop, ends processing at that point and still reaches
        ' Finally.
        Try
            ' x holds the UPDATE text. It is reset with a fresh "UPDATE ..." assignment before
            ' each of the three statements, so no text from one statement carries into the next.
            Dim x As String

            ' The reader returned here stays open for the whole loop. The Refer, Refer2 and
            ' ExecuteSql calls for each row are issued while it is still positioned on that row.
            dwH = db.ExecuteSql2(wstr)

            ' With no matching rows the loop is skipped entirely. No lookups or updates run, and
            ' control falls through to rtn = True.
            If dwH.HasRows Then
                ' Each Read advances to the next joined row. All work for one insurer, meaning its
                ' twelve lookups, its percentages and its three UPDATEs, finishes before the next
                ' Read.
                Do While dwH.Read()
                    ' CDate and CDec throw on a NULL column value. That ends the loop at that row
                    ' and surfaces as the wrapped exception below, so every column read here must
                    ' hold a value.
                    Dim w年度 As Date = CDate(dwH.Item("tb1_年度"))
                    ' The prefecture and insurer numbers are later concatenated unquoted into the
                    ' Refer and Refer2 filter strings, so they compare as numbers there. The year,
                    ' read as a Date, is concatenated inside quotes using VB's Date-to-String
                    ' conversion.
                    Dim w都道府県番号 As Decimal = CDec(dwH.Item("tb1_都道府県番号"))
                    Dim w保険者番号 As Decimal = CDec(dwH.Item("tb1_保険者番号"))

                    ' Rows 011 and 012 feed only the H011I and H012I totals. Rows 013 to 015 also
                    ' feed the derived row 016.
                    Dim wH01101 As Decimal = CDec(dwH.Item("tb1_H01101"))
                    Dim wH01102 As Decimal = CDec(dwH.Item("tb1_H01102"))
                    Dim wH01103 As Decimal = CDec(dwH.Item("tb1_H01103"))
                    Dim wH01104 As Decimal = CDec(dwH.Item("tb1_H01104"))
                    Dim wH01201 As Decimal = CDec(dwH.Item("tb1_H01201"))
                    Dim wH01202 As Decimal = CDec(dwH.Item("tb1_H01202"))
                    Dim wH01203 As Decimal = CDec(dwH.Item("tb1_H01203"))
                    Dim wH01204 As Decimal = CDec(dwH.Item("tb1_H01204"))
                    Dim wH01301 As Decimal = CDec(dwH.Item("tb1_H01301"))
                    Dim wH01302 As Decimal = CDec(dwH.Item("tb1_H01302"))
                    Dim wH01303 As Decimal = CDec(dwH.Item("tb1_H01303"))
                    Dim wH01304 As Decimal = CDec(dwH.Item("tb1_H01304"))
                    Dim wH01401 As Decimal = CDec(dwH.Item("tb1_H01401"))
                    Dim wH01402 As Decimal = CDec(dwH.Item("tb1_H01402"))
                    Dim wH01403 As Decimal = CDec(dwH.Item("tb1_H01403"))
                    Dim wH01404 As Decimal = CDec(dwH.Item("tb1_H01404"))
                    Dim wH01501 As Decimal = CDec(dwH.Item("tb1_H01501"))
                    Dim wH01502 As Decimal = CDec(dwH.Item("tb1_H01502"))
                    Dim wH01503 As Decimal = CDec(dwH.Item("tb1_H01503"))
                    Dim wH01504 As Decimal = CDec(dwH.Item("tb1_H01504"))
                    ' Each row-16 column is recomputed as the sum of rows 13, 14 and 15 in the
                    ' same category column, replacing whatever was stored. Example: H01301 2,
                    ' H01401 3 and H01501 4 give H01601 9. The same three-row pattern gives 020
                    ' from 017 to 019, 026 from 023 to 025, 040 from 037 to 039, 056 from 053 to
                    ' 055, 060 from 057 to 059, 066 from 063 to 065, 080 from 077 to 079, 096 from
                    ' 093 to 095 and 116 from 113 to 115.
                    Dim wH01601 As Decimal = wH01301 + wH01401 + wH01501
                    ' Columns 02, 03 and 04 repeat the row-016 sum of column 01, each within its
                    ' own category column. Each category is summed independently, never across
                    ' categories.
                    Dim wH01602 As Decimal = wH01302 + wH01402 + wH01502
                    Dim wH01603 As Decimal = wH01303 + wH01403 + wH01503
                    Dim wH01604 As Decimal = wH01304 + wH01404 + wH01504

                    ' Rows 023 to 025 of 様式24HF012 are read here only to derive row 026 and the
                    ' H023I to H026I totals.
                    Dim wH02301 As Decimal = CDec(dwH.Item("tb2_H02301"))
                    Dim wH02302 As Decimal = CDec(dwH.Item("tb2_H02302"))
                    Dim wH02303 As Decimal = CDec(dwH.Item("tb2_H02303"))
                    Dim wH02304 As Decimal = CDec(dwH.Item("tb2_H02304"))
                    Dim wH02401 As Decimal = CDec(dwH.Item("tb2_H02401"))
                    Dim wH02402 As Decimal = CDec(dwH.Item("tb2_H02402"))
                    Dim wH02403 As Decimal = CDec(dwH.Item("tb2_H02403"))
                    Dim wH02404 As Decimal = CDec(dwH.Item("tb2_H02404"))
                    Dim wH02501 As Decimal = CDec(dwH.Item("tb2_H02501"))
                    Dim wH02502 As Decimal = CDec(dwH.Item("tb2_H02502"))
                    Dim wH02503 As Decimal = CDec(dwH.Item("tb2_H02503"))
                    Dim wH02504 As Decimal = CDec(dwH.Item("tb2_H02504"))
                    ' wH02601 to wH02604 are written back to 様式24HF012, where they replace any
                    ' stored row-026 values.
                    Dim wH02601 As Decimal = wH02301 + wH02401 + wH02501
                    Dim wH02602 As Decimal = wH02302 + wH02402 + wH02502
                    Dim wH02603 As Decimal = wH02303 + wH02403 + wH02503
                    Dim wH02604 As Decimal = wH02304 + wH02404 + wH02504

                    ' Rows 093 to 095 of 様式24HF013 feed row 096 and the H093I to H096I totals.
                    Dim wH09301 As Decimal = CDec(dwH.Item("tb3_H09301"))
                    Dim wH09302 As Decimal = CDec(dwH.Item("tb3_H09302"))
                    Dim wH09303 As Decimal = CDec(dwH.Item("tb3_H09303"))
                    Dim wH09304 As Decimal = CDec(dwH.Item("tb3_H09304"))
                    Dim wH09401 As Decimal = CDec(dwH.Item("tb3_H09401"))
                    Dim wH09402 As Decimal = CDec(dwH.Item("tb3_H09402"))
                    Dim wH09403 As Decimal = CDec(dwH.Item("tb3_H09403"))
                    Dim wH09404 As Decimal = CDec(dwH.Item("tb3_H09404"))
                    Dim wH09501 As Decimal = CDec(dwH.Item("tb3_H09501"))
                    Dim wH09502 As Decimal = CDec(dwH.Item("tb3_H09502"))
                    Dim wH09503 As Decimal = CDec(dwH.Item("tb3_H09503"))
                    Dim wH09504 As Decimal = CDec(dwH.Item("tb3_H09504"))
                    ' Row 096 is derived like the others. It depends only on the three tb3 values
                    ' just read.
                    Dim wH09601 As Decimal = wH09301 + wH09401 + wH09501
                    Dim wH09602 As Decimal = wH09302 + wH09402 + wH09502
                    Dim wH09603 As Decimal = wH09303 + wH09403 + wH09503
                    Dim wH09604 As Decimal = wH09304 + wH09404 + wH09504

                    ' Rows 017 to 019 of 様式24HF01 feed row 020 and the totals H017I to H020I.
                    Dim wH01701 As Decimal = CDec(dwH.Item("tb1_H01701"))
                    Dim wH01702 As Decimal = CDec(dwH.Item("tb1_H01702"))
                    Dim wH01703 As Decimal = CDec(dwH.Item("tb1_H01703"))
                    Dim wH01704 As Decimal = CDec(dwH.Item("tb1_H01704"))
                    Dim wH01801 As Decimal = CDec(dwH.Item("tb1_H01801"))
                    Dim wH01802 As Decimal = CDec(dwH.Item("tb1_H01802"))
                    Dim wH01803 As Decimal = CDec(dwH.Item("tb1_H01803"))
                    Dim wH01804 As Decimal = CDec(dwH.Item("tb1_H01804"))
                    Dim wH01901 As Decimal = CDec(dwH.Item("tb1_H01901"))
                    Dim wH01902 As Decimal = CDec(dwH.Item("tb1_H01902"))
                    Dim wH01903 As Decimal = CDec(dwH.Item("tb1_H01903"))
                    Dim wH01904 As Decimal = CDec(dwH.Item("tb1_H01904"))
                    ' As with row 016, the stored H02001 to H02004 are not used here. The fresh
                    ' sums replace them in the 様式24HF01 UPDATE.
                    Dim wH02001 As Decimal = wH01701 + wH01801 + wH01901
                    Dim wH02002 As Decimal = wH01702 + wH01802 + wH01902
                    Dim wH02003 As Decimal = wH01703 + wH01803 + wH01903
                    Dim wH02004 As Decimal = wH01704 + wH01804 + wH01904

                    ' Rows 037 to 039 belong to 様式24HF013 even though their numbers sit between
                    ' the 様式24HF01 rows. They feed row 040.
                    Dim wH03701 As Decimal = CDec(dwH.Item("tb3_H03701"))
                    Dim wH03702 As Decimal = CDec(dwH.Item("tb3_H03702"))
                    Dim wH03703 As Decimal = CDec(dwH.Item("tb3_H03703"))
                    Dim wH03704 As Decimal = CDec(dwH.Item("tb3_H03704"))
                    Dim wH03801 As Decimal = CDec(dwH.Item("tb3_H03801"))
                    Dim wH03802 As Decimal = CDec(dwH.Item("tb3_H03802"))
                    Dim wH03803 As Decimal = CDec(dwH.Item("tb3_H03803"))
                    Dim wH03804 As Decimal = CDec(dwH.Item("tb3_H03804"))
                    Dim wH03901 As Decimal = CDec(dwH.Item("tb3_H03901"))
                    Dim wH03902 As Decimal = CDec(dwH.Item("tb3_H03902"))
                    Dim wH03903 As Decimal = CDec(dwH.Item("tb3_H03903"))
                    Dim wH03904 As Decimal = CDec(dwH.Item("tb3_H03904"))
                    ' wH04001 to wH04004 go only to the 様式24HF013 UPDATE and its H040I total.
                    Dim wH04001 As Decimal = wH03701 + wH03801 + wH03901
                    Dim wH04002 As Decimal = wH03702 + wH03802 + wH03902
                    Dim wH04003 As Decimal = wH03703 + wH03803 + wH03903
                    Dim wH04004 As Decimal = wH03704 + wH03804 + wH03904

                    ' Each Refer2 call evaluates a column expression on 様式24HF02 for the current
                    ' row's year, prefecture and insurer. The four numerators differ only in the
                    ' trailing category digits 01 to 04, as do the four denominators below.
                    Dim w常勤数 As Decimal = Refer2("様式24HF02", "H05601+H06601+H05701", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' Each Refer2 call here is a separate lookup. With the four denominators below
                    ' and the two combined 加算 figures, a single result row triggers twelve Refer2
                    ' calls before any UPDATE runs.
                    Dim w非常勤数 As Decimal = Refer2("様式24HF02", "H05602+H06602+H05702", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    Dim w合計人数 As Decimal = Refer2("様式24HF02", "H05603+H06603+H05703", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' The fourth category uses the same three-row expression on column 04. Its
                    ' result is stored under a c prefix instead of w.
                    Dim c算定施設数 As Decimal = Refer2("様式24HF02", "H05604+H06604+H05704", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' Each denominator is its numerator's column sum plus H05801 and H05901, minus
                    ' H06001, per category column 01 to 04. Example: H05601 10, H06601 5 and
                    ' H05701 3 give a numerator of 18. Adding H05801 4 and H05901 2 and
                    ' subtracting H06001 1 gives a denominator of 23, so the ratio is 18 / 23 *
                    ' 100, about 78.26, before rounding.
                    Dim w以常勤数 As Decimal = Refer2("様式24HF02", "H05601+H06601+H05701+H05801+H05901-H06001", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' For the second category the denominator adds H05802 and H05902 and subtracts
                    ' H06002. All other parts mirror the column-01 form.
                    Dim w以非常勤数 As Decimal = Refer2("様式24HF02", "H05602+H06602+H05702+H05802+H05902-H06002", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    Dim w以合計人数 As Decimal = Refer2("様式24HF02", "H05603+H06603+H05703+H05803+H05903-H06003", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' c以算定施設数 is the denominator for the fourth category. It is the only
                    ' denominator whose name also begins with c.
                    Dim c以算定施設数 As Decimal = Refer2("様式24HF02", "H05604+H06604+H05704+H05804+H05904-H06004", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")

                    ' The ratio inputs come from 様式24HF02 through Refer2, not from the 様式24HF012
                    ' sums derived in this loop. The percentage therefore reflects what 様式24HF02
                    ' holds when it is read. A zero denominator yields 0 instead of a division
                    ' error. Example: w常勤数 30 and w以常勤数 40 give 30 / 40 * 100 = 75, which then
                    ' goes to cm.Round with arguments 0 and 1.
                    Dim wH02201 As Decimal = If(w以常勤数 = 0, 0D, cm.Round(w常勤数 / w以常勤数 * 100, 0, 1))
                    ' Every category divides its own numerator by its own denominator, multiplies
                    ' by 100 and then rounds with the same cm.Round arguments. A negative
                    ' denominator is not treated as zero and is used as is.
                    Dim wH02202 As Decimal = If(w以非常勤数 = 0, 0D, cm.Round(w非常勤数 / w以非常勤数 * 100, 0, 1))
                    Dim wH02203 As Decimal = If(w以合計人数 = 0, 0D, cm.Round(w合計人数 / w以合計人数 * 100, 0, 1))
                    Dim wH02204 As Decimal = If(c以算定施設数 = 0, 0D, cm.Round(c算定施設数 / c以算定施設数 * 100, 0, 1))

                    ' Rows 053 to 055 of 様式24HF012 are read here to derive row 056. That derived
                    ' row is written back to 様式24HF012 and plays no part in this row's
                    ' percentages.
                    Dim wH05301 As Decimal = CDec(dwH.Item("tb2_H05301"))
                    Dim wH05302 As Decimal = CDec(dwH.Item("tb2_H05302"))
                    Dim wH05303 As Decimal = CDec(dwH.Item("tb2_H05303"))
                    Dim wH05304 As Decimal = CDec(dwH.Item("tb2_H05304"))
                    Dim wH05401 As Decimal = CDec(dwH.Item("tb2_H05401"))
                    Dim wH05402 As Decimal = CDec(dwH.Item("tb2_H05402"))
                    Dim wH05403 As Decimal = CDec(dwH.Item("tb2_H05403"))
                    Dim wH05404 As Decimal = CDec(dwH.Item("tb2_H05404"))
                    Dim wH05501 As Decimal = CDec(dwH.Item("tb2_H05501"))
                    Dim wH05502 As Decimal = CDec(dwH.Item("tb2_H05502"))
                    Dim wH05503 As Decimal = CDec(dwH.Item("tb2_H05503"))
                    Dim wH05504 As Decimal = CDec(dwH.Item("tb2_H05504"))
                    ' wH05601 to wH05604 are written to 様式24HF012 and summed into H056I. The
                    ' H05601 used in the ratio expressions is the separate 様式24HF02 column.
                    Dim wH05601 As Decimal = wH05301 + wH05401 + wH05501
                    Dim wH05602 As Decimal = wH05302 + wH05402 + wH05502
                    Dim wH05603 As Decimal = wH05303 + wH05403 + wH05503
                    Dim wH05604 As Decimal = wH05304 + wH05404 + wH05504

                    ' Rows 063 to 065 of 様式24HF012 feed row 066 in the same way.
                    Dim wH06301 As Decimal = CDec(dwH.Item("tb2_H06301"))
                    Dim wH06302 As Decimal = CDec(dwH.Item("tb2_H06302"))
                    Dim wH06303 As Decimal = CDec(dwH.Item("tb2_H06303"))
                    Dim wH06304 As Decimal = CDec(dwH.Item("tb2_H06304"))
                    Dim wH06401 As Decimal = CDec(dwH.Item("tb2_H06401"))
                    Dim wH06402 As Decimal = CDec(dwH.Item("tb2_H06402"))
                    Dim wH06403 As Decimal = CDec(dwH.Item("tb2_H06403"))
                    Dim wH06404 As Decimal = CDec(dwH.Item("tb2_H06404"))
                    Dim wH06501 As Decimal = CDec(dwH.Item("tb2_H06501"))
                    Dim wH06502 As Decimal = CDec(dwH.Item("tb2_H06502"))
                    Dim wH06503 As Decimal = CDec(dwH.Item("tb2_H06503"))
                    Dim wH06504 As Decimal = CDec(dwH.Item("tb2_H06504"))
                    ' Row 066 is summed only from the tb2 values. The H06601 in the Refer2
                    ' expressions above reads 様式24HF02 instead.
                    Dim wH06601 As Decimal = wH06301 + wH06401 + wH06501
                    Dim wH06602 As Decimal = wH06302 + wH06402 + wH06502
                    Dim wH06603 As Decimal = wH06303 + wH06403 + wH06503
                    Dim wH06604 As Decimal = wH06304 + wH06404 + wH06504

                    ' Rows 113 to 115 of 様式24HF013 feed row 116 and the H113I to H116I totals.
                    Dim wH11301 As Decimal = CDec(dwH.Item("tb3_H11301"))
                    Dim wH11302 As Decimal = CDec(dwH.Item("tb3_H11302"))
                    Dim wH11303 As Decimal = CDec(dwH.Item("tb3_H11303"))
                    Dim wH11304 As Decimal = CDec(dwH.Item("tb3_H11304"))
                    Dim wH11401 As Decimal = CDec(dwH.Item("tb3_H11401"))
                    Dim wH11402 As Decimal = CDec(dwH.Item("tb3_H11402"))
                    Dim wH11403 As Decimal = CDec(dwH.Item("tb3_H11403"))
                    Dim wH11404 As Decimal = CDec(dwH.Item("tb3_H11404"))
                    Dim wH11501 As Decimal = CDec(dwH.Item("tb3_H11501"))
                    Dim wH11502 As Decimal = CDec(dwH.Item("tb3_H11502"))
                    Dim wH11503 As Decimal = CDec(dwH.Item("tb3_H11503"))
                    Dim wH11504 As Decimal = CDec(dwH.Item("tb3_H11504"))
                    Dim wH11601 As Decimal = wH11301 + wH11401 + wH11501
                    Dim wH11602 As Decimal = wH11302 + wH11402 + wH11502
                    Dim wH11603 As Decimal = wH11303 + wH11403 + wH11503
                    Dim wH11604 As Decimal = wH11304 + wH11404 + wH11504

                    ' Rows 057 to 059 of 様式24HF012 are read for row 060 and for the H057I to H060I
                    ' totals.
                    Dim wH05701 As Decimal = CDec(dwH.Item("tb2_H05701"))
                    Dim wH05702 As Decimal = CDec(dwH.Item("tb2_H05702"))
                    Dim wH05703 As Decimal = CDec(dwH.Item("tb2_H05703"))
                    Dim wH05704 As Decimal = CDec(dwH.Item("tb2_H05704"))
                    Dim wH05801 As Decimal = CDec(dwH.Item("tb2_H05801"))
                    Dim wH05802 As Decimal = CDec(dwH.Item("tb2_H05802"))
                    Dim wH05803 As Decimal = CDec(dwH.Item("tb2_H05803"))
                    Dim wH05804 As Decimal = CDec(dwH.Item("tb2_H05804"))
                    Dim wH05901 As Decimal = CDec(dwH.Item("tb2_H05901"))
                    Dim wH05902 As Decimal = CDec(dwH.Item("tb2_H05902"))
                    Dim wH05903 As Decimal = CDec(dwH.Item("tb2_H05903"))
                    Dim wH05904 As Decimal = CDec(dwH.Item("tb2_H05904"))
                    ' H06001 here is the sum of rows 057, 058 and 059 and is written to 様式24HF012.
                    ' The ratio denominators instead subtract the H06001 column read from
                    ' 様式24HF02.
                    Dim wH06001 As Decimal = wH05701 + wH05801 + wH05901
                    Dim wH06002 As Decimal = wH05702 + wH05802 + wH05902
                    Dim wH06003 As Decimal = wH05703 + wH05803 + wH05903
                    Dim wH06004 As Decimal = wH05704 + wH05804 + wH05904

                    ' Rows 077 to 079 of 様式24HF013 feed row 080 and its totals.
                    Dim wH07701 As Decimal = CDec(dwH.Item("tb3_H07701"))
                    Dim wH07702 As Decimal = CDec(dwH.Item("tb3_H07702"))
                    Dim wH07703 As Decimal = CDec(dwH.Item("tb3_H07703"))
                    Dim wH07704 As Decimal = CDec(dwH.Item("tb3_H07704"))
                    Dim wH07801 As Decimal = CDec(dwH.Item("tb3_H07801"))
                    Dim wH07802 As Decimal = CDec(dwH.Item("tb3_H07802"))
                    Dim wH07803 As Decimal = CDec(dwH.Item("tb3_H07803"))
                    Dim wH07804 As Decimal = CDec(dwH.Item("tb3_H07804"))
                    Dim wH07901 As Decimal = CDec(dwH.Item("tb3_H07901"))
                    Dim wH07902 As Decimal = CDec(dwH.Item("tb3_H07902"))
                    Dim wH07903 As Decimal = CDec(dwH.Item("tb3_H07903"))
                    Dim wH07904 As Decimal = CDec(dwH.Item("tb3_H07904"))
                    ' Row 080 is summed from the three values just read. It completes the set of
                    ' derived rows for 様式24HF013.
                    Dim wH08001 As Decimal = wH07701 + wH07801 + wH07901
                    Dim wH08002 As Decimal = wH07702 + wH07802 + wH07902
                    Dim wH08003 As Decimal = wH07703 + wH07803 + wH07903
                    Dim wH08004 As Decimal = wH07704 + wH07804 + wH07904

                    ' Both 加算 figures add the same expression from 様式24HF02 and from 様式24HF02N, so
                    ' H022I is one percentage over the two tables combined. It uses the same
                    ' zero-denominator rule as the per-category ratios. Example: 12 + 8 over 25 +
                    ' 15 gives 20 / 40 * 100 = 50.
                    Dim w加算合計 As Decimal = Refer2("様式24HF02", "H056I+H066I+H057I", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "") + Refer2("様式24HF02N", "H056I+H066I+H057I", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    Dim w以加算合計 As Decimal = Refer2("様式24HF02", "H056I+H066I+H057I+H058I+H059I-H060I", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "") + Refer2("様式24HF02N", "H056I+H066I+H057I+H058I+H059I-H060I", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")
                    ' H022I is computed once per result row. It is written only to 様式24HF01,
                    ' alongside the four per-category percentages.
                    Dim wH022I As Decimal = If(w以加算合計 = 0, 0D, cm.Round(w加算合計 / w以加算合計 * 100, 0, 1))

                    x = "UPDATE 様式24HF01 SET "
                    ' H01001 to H01004 are copied as text from the same columns of 様式24HF02. Each
                    ' is passed through QuoteText024 and wrapped in quotes so it lands as an SQL
                    ' string literal.
                    x = x & " H01001 =  " & "'" + QuoteText024(Refer("様式24HF02", "H01001", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")) + "'"
                    ' Each of H01002 to H01004 is a separate Refer lookup on 様式24HF02 with the
                    ' same filter. That makes four round trips for the four text columns.
                    x = x & ",H01002 =  " & "'" + QuoteText024(Refer("様式24HF02", "H01002", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")) + "'"
                    x = x & ",H01003 =  " & "'" + QuoteText024(Refer("様式24HF02", "H01003", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")) + "'"
                    x = x & ",H01004 =  " & "'" + QuoteText024(Refer("様式24HF02", "H01004", "年度 = '" & w年度 & "' And 都道府県番号 = " & w都道府県番号 & " And 保険者番号 = " & w保険者番号, "")) + "'"
                    ' The derived sums are concatenated straight into the SQL as numbers without
                    ' quotes. This differs from the text columns above, which are quoted.
                    x = x & ",H01601 =  " & wH01601
                    x = x & ",H01602 =  " & wH01602
                    x = x & ",H01603 =  " & wH01603
                    x = x & ",H01604 =  " & wH01604
                    x = x & ",H02001 =  " & wH02001
                    x = x & ",H02002 =  " & wH02002
                    x = x & ",H02003 =  " & wH02003
                    x = x & ",H02004 =  " & wH02004
                    ' The four percentages are the rounded values from the Refer2 ratios. A zero
                    ' denominator in any category writes 0 for that category.
                    x = x & ",H02201 =  " & wH02201
                    x = x & ",H02202 =  " & wH02202
                    x = x & ",H02203 =  " & wH02203
                    x = x & ",H02204 =  " & wH02204
                    ' In VB, + binds tighter than &, so the four values are added before the sum
                    ' is appended. Example: 1, 2, 3 and 4 append "10", not "1234".
                    x = x & ",H011I =  " & wH01101 + wH01102 + wH01103 + wH01104
                    x = x & ",H012I =  " & wH01201 + wH01202 + wH01203 + wH01204
                    x = x & ",H013I =  " & wH01301 + wH01302 + wH01303 + wH01304
                    x = x & ",H014I =  " & wH01401 + wH01402 + wH01403 + wH01404
                    x = x & ",H015I =  " & wH01501 + wH01502 + wH01503 + wH01504
                    ' H016I adds the freshly derived wH01601 to wH01604, not the stored columns.
                    ' Each derived row must therefore be computed before its total. The same holds
                    ' for H020I, H026I, H040I, H056I, H060I, H066I, H080I, H096I and H116I.
                    x = x & ",H016I =  " & wH01601 + wH01602 + wH01603 + wH01604
                    ' Rows 017 to 019 are totalled from the values read from tb1. They are not
                    ' recalculated, only summed across the four categories.
                    x = x & ",H017I =  " & wH01701 + wH01702 + wH01703 + wH01704
                    x = x & ",H018I =  " & wH01801 + wH01802 + wH01803 + wH01804
                    x = x & ",H019I =  " & wH01901 + wH01902 + wH01903 + wH01904
                    x = x & ",H020I =  " & wH02001 + wH02002 + wH02003 + wH02004
                    ' H022I is not the sum of H02201 to H02204. It is the separate combined 加算
                    ' percentage computed above.
                    x = x & ",H022I =  " & wH022I
                    ' 省令8条 comes from 算定省令.基盤. That table is matched on NENDO, TCD and HCD, not on
                    ' the column names used by the report tables.
                    x = x & ",省令8条 =  " & "'" + QuoteText024(Refer("算定省令", "基盤", "NENDO = '" & w年度 & "' And TCD = " & w都道府県番号 & " And HCD = " & w保険者番号, "")) + "'"
                    ' Each UPDATE targets one row by the PKSEQ read from its own table alias. The
                    ' three statements therefore touch exactly the rows joined in this result row.
                    x += " where PKSEQ = " & dwH.Item("tb1_PKSEQ") & ";"
                    ' The 様式24HF01 UPDATE runs first. If either of the two later UPDATEs for this
                    ' row then throws, this statement has already been issued before the exception
                    ' reaches Catch.
                    db.ExecuteSql(x)

                    ' 様式24HF012 receives the derived rows 026, 056, 066 and 060 plus every row
                    ' total built from its own columns. The Refer2 values above are not written to
                    ' this table.
                    x = "UPDATE 様式24HF012 SET "
                    ' Row 026 is written from the sums of rows 023 to 025 read in this same result
                    ' row.
                    x = x & " H02601 =  " & wH02601
                    x = x & ",H02602 =  " & wH02602
                    x = x & ",H02603 =  " & wH02603
                    x = x & ",H02604 =  " & wH02604
                    ' Rows 056 and 066 are written next. Their totals H056I and H066I are built
                    ' from these same fresh sums.
                    x = x & ",H05601 =  " & wH05601
                    x = x & ",H05602 =  " & wH05602
                    x = x & ",H05603 =  " & wH05603
                    x = x & ",H05604 =  " & wH05604
                    x = x & ",H06601 =  " & wH06601
                    x = x & ",H06602 =  " & wH06602
                    x = x & ",H06603 =  " & wH06603
                    x = x & ",H06604 =  " & wH06604
                    ' Row 060 is written from wH06001 to wH06004, which are the tb2 rows 057 to
                    ' 059 summed per category.
                    x = x & ",H06001 =  " & wH06001
                    x = x & ",H06002 =  " & wH06002
                    x = x & ",H06003 =  " & wH06003
                    x = x & ",H06004 =  " & wH06004
                    x = x & ",H023I =  " & wH02301 + wH02302 + wH02303 + wH02304
                    x = x & ",H024I =  " & wH02401 + wH02402 + wH02403 + wH02404
                    x = x & ",H025I =  " & wH02501 + wH02502 + wH02503 + wH02504
                    x = x & ",H026I =  " & wH02601 + wH02602 + wH02603 + wH02604
                    x = x & ",H053I =  " & wH05301 + wH05302 + wH05303 + wH05304
                    x = x & ",H054I =  " & wH05401 + wH05402 + wH05403 + wH05404
                    x = x & ",H055I =  " & wH05501 + wH05502 + wH05503 + wH05504
                    x = x & ",H056I =  " & wH05601 + wH05602 + wH05603 + wH05604
                    x = x & ",H063I =  " & wH06301 + wH06302 + wH06303 + wH06304
                    x = x & ",H064I =  " & wH06401 + wH06402 + wH06403 + wH06404
                    x = x & ",H065I =  " & wH06501 + wH06502 + wH06503 + wH06504
                    x = x & ",H066I =  " & wH06601 + wH06602 + wH06603 + wH06604
                    x = x & ",H057I =  " & wH05701 + wH05702 + wH05703 + wH05704
                    x = x & ",H058I =  " & wH05801 + wH05802 + wH05803 + wH05804
                    x = x & ",H059I =  " & wH05901 + wH05902 + wH05903 + wH05904
                    x = x & ",H060I =  " & wH06001 + wH06002 + wH06003 + wH06004
                    ' The 様式24HF012 UPDATE targets the tb2 PKSEQ read in this result row, not the
                    ' tb1 one.
                    x += " where PKSEQ = " & dwH.Item("tb2_PKSEQ") & ";"
                    ' This is the second statement for the row. It runs after 様式24HF01 has been
                    ' updated and before 様式24HF013.
                    db.ExecuteSql(x)

                    ' 様式24HF013 receives the derived rows 096, 116, 040 and 080 and the totals of
                    ' its rows. None of its values feed the percentages.
                    x = "UPDATE 様式24HF013 SET "
                    ' Rows 096 and 116 are written from the sums computed from the tb3 rows read
                    ' above.
                    x = x & " H09601 =  " & wH09601
                    x = x & ",H09602 =  " & wH09602
                    x = x & ",H09603 =  " & wH09603
                    x = x & ",H09604 =  " & wH09604
                    x = x & ",H11601 =  " & wH11601
                    x = x & ",H11602 =  " & wH11602
                    x = x & ",H11603 =  " & wH11603
                    x = x & ",H11604 =  " & wH11604
                    ' Rows 040 and 080 are also written to 様式24HF013, since their source rows 037
                    ' to 039 and 077 to 079 come from tb3.
                    x = x & ",H04001 =  " & wH04001
                    x = x & ",H04002 =  " & wH04002
                    x = x & ",H04003 =  " & wH04003
                    x = x & ",H04004 =  " & wH04004
                    x = x & ",H08001 =  " & wH08001
                    x = x & ",H08002 =  " & wH08002
                    x = x & ",H08003 =  " & wH08003
                    x = x & ",H08004 =  " & wH08004
                    ' These totals follow the same four-category pattern. H096I, H116I, H040I and
                    ' H080I use the freshly derived rows.
                    x = x & ",H093I =  " & wH09301 + wH09302 + wH09303 + wH09304
                    x = x & ",H094I =  " & wH09401 + wH09402 + wH09403 + wH09404
                    x = x & ",H095I =  " & wH09501 + wH09502 + wH09503 + wH09504
                    x = x & ",H096I =  " & wH09601 + wH09602 + wH09603 + wH09604
                    x = x & ",H113I =  " & wH11301 + wH11302 + wH11303 + wH11304
                    x = x & ",H114I =  " & wH11401 + wH11402 + wH11403 + wH11404
                    x = x & ",H115I =  " & wH11501 + wH11502 + wH11503 + wH11504
                    x = x & ",H116I =  " & wH11601 + wH11602 + wH11603 + wH11604
                    x = x & ",H037I =  " & wH03701 + wH03702 + wH03703 + wH03704
                    x = x & ",H038I =  " & wH03801 + wH03802 + wH03803 + wH03804
                    x = x & ",H039I =  " & wH03901 + wH03902 + wH03903 + wH03904
                    x = x & ",H040I =  " & wH04001 + wH04002 + wH04003 + wH04004
                    x = x & ",H077I =  " & wH07701 + wH07702 + wH07703 + wH07704
                    x = x & ",H078I =  " & wH07801 + wH07802 + wH07803 + wH07804
                    x = x & ",H079I =  " & wH07901 + wH07902 + wH07903 + wH07904
                    x = x & ",H080I =  " & wH08001 + wH08002 + wH08003 + wH08004
                    ' The tb3 PKSEQ selects the 様式24HF013 row. Each of the three UPDATEs therefore
                    ' changes one row per execution, provided PKSEQ is unique in its table.
                    x += " where PKSEQ = " & dwH.Item("tb3_PKSEQ") & ";"
                    ' This is the last of the three statements for the row. After it runs, the
                    ' loop reads the next result row.
                    db.ExecuteSql(x)
                Loop
            End If

            ' This is reached only when the whole loop has completed. An empty result also returns
            ' True.
            rtn = True

        Catch ex As Exception
            ' Any failure, including one from a single row's UPDATE, is rethrown with the method
            ' name prefixed and the original kept as InnerException. Callers never receive False.
            Throw New Exception("基024F1更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both the success path and the rethrow path. This releases
            ' it even when the loop stops partway.
            If dwH IsNot Nothing Then dwH.Dispose()
        End Try

        ' This is reached only without an exception, so the value returned is the True set after
        ' the loop.
        Return rtn
    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a '...' SQL literal. When CStr yields
    ''' Nothing, Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function QuoteText024(value As Object) As String
        ' The parameter is Object, so a Date or numeric value is first turned into text by CStr
        ' before any quotes are doubled.
        Dim s As String = CStr(value)
        ' A Nothing result is returned as Nothing without calling Replace.
        If s Is Nothing Then Return s
        ' Each single quote is doubled. Example: the text a'b becomes a''b, which reads back as
        ' a'b inside a quoted SQL literal.
        Return s.Replace("'", "''")
    End Function
End Class
