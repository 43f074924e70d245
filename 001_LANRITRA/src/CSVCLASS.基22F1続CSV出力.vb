Imports System.Data.Odbc
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Writes one year of the report to pPATH as a Shift-JIS CSV: a header line, then one line per
    ''' insurer, ordered by year, prefecture and insurer. g選択 = 0 exports only insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
    ''' g選択 = 1 exports every insurer of prefecture pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ that is selected in 保険者マスタ.
    ''' Returns True when it finishes; failures come back as exceptions, never as False.
    ''' </summary>
    Public Function 基22F1続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' dr is declared outside Try so that Finally can reach it, and it starts as Nothing so
        ' Finally can tell whether the query ever returned a reader.
        Dim dr As OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wRec As String = ""
        Dim wFlg As Boolean = False

        ' Each selected column is aliased with its table tag (tb1_, tb2_ or tb3_) plus its own
        ' name, and the loop reads values only through these aliases. Renaming an alias here means
        ' renaming the matching dr(...) lookup in the loop, or the read throws and the export
        ' fails.
        sSql = "select "
        ' The three key columns are also the join keys and filter keys below. They come back as
        ' tb1_年度, tb1_都道府県番号 and tb1_保険者番号 and become the first three fields of each line.
        sSql = sSql & " tb1.年度 As tb1_年度"
        sSql = sSql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql = sSql & ",tb1.保険者番号 As tb1_保険者番号"

        ' The suffix 01 block holds 37 columns: 13 from tb1 (H010 to H020, H022 and H041), 16 from
        ' tb2 (H023 to H026, H053 to H060 and H063 to H066) and 8 from tb3 (H093 to H096 and H113
        ' to H116). Its values go under the unsuffixed #010 to #116 headers.
        sSql = sSql & ",tb1.H01001 As tb1_H01001"
        sSql = sSql & ",tb1.H01101 As tb1_H01101"
        sSql = sSql & ",tb1.H01201 As tb1_H01201"
        sSql = sSql & ",tb1.H01301 As tb1_H01301"
        sSql = sSql & ",tb1.H01401 As tb1_H01401"
        sSql = sSql & ",tb1.H01501 As tb1_H01501"
        sSql = sSql & ",tb1.H01601 As tb1_H01601"
        sSql = sSql & ",tb1.H01701 As tb1_H01701"
        sSql = sSql & ",tb1.H01801 As tb1_H01801"
        sSql = sSql & ",tb1.H01901 As tb1_H01901"
        sSql = sSql & ",tb1.H02001 As tb1_H02001"
        sSql = sSql & ",tb1.H02201 As tb1_H02201"
        sSql = sSql & ",tb2.H02301 As tb2_H02301"
        sSql = sSql & ",tb2.H02401 As tb2_H02401"
        sSql = sSql & ",tb2.H02501 As tb2_H02501"
        sSql = sSql & ",tb2.H02601 As tb2_H02601"
        sSql = sSql & ",tb3.H09301 As tb3_H09301"
        sSql = sSql & ",tb3.H09401 As tb3_H09401"
        sSql = sSql & ",tb3.H09501 As tb3_H09501"
        sSql = sSql & ",tb3.H09601 As tb3_H09601"
        sSql = sSql & ",tb1.H04101 As tb1_H04101"
        sSql = sSql & ",tb2.H05301 As tb2_H05301"
        sSql = sSql & ",tb2.H05401 As tb2_H05401"
        sSql = sSql & ",tb2.H05501 As tb2_H05501"
        sSql = sSql & ",tb2.H05601 As tb2_H05601"
        sSql = sSql & ",tb2.H05701 As tb2_H05701"
        sSql = sSql & ",tb2.H05801 As tb2_H05801"
        sSql = sSql & ",tb2.H05901 As tb2_H05901"
        sSql = sSql & ",tb2.H06001 As tb2_H06001"
        sSql = sSql & ",tb2.H06301 As tb2_H06301"
        sSql = sSql & ",tb2.H06401 As tb2_H06401"
        sSql = sSql & ",tb2.H06501 As tb2_H06501"
        sSql = sSql & ",tb2.H06601 As tb2_H06601"
        sSql = sSql & ",tb3.H11301 As tb3_H11301"
        sSql = sSql & ",tb3.H11401 As tb3_H11401"
        sSql = sSql & ",tb3.H11501 As tb3_H11501"
        sSql = sSql & ",tb3.H11601 As tb3_H11601"

        ' The suffix 02 block repeats the same 37 column names, taken from the same tables, and
        ' its values are written under the headers ending in A.
        sSql = sSql & ",tb1.H01002 As tb1_H01002"
        sSql = sSql & ",tb1.H01102 As tb1_H01102"
        sSql = sSql & ",tb1.H01202 As tb1_H01202"
        sSql = sSql & ",tb1.H01302 As tb1_H01302"
        sSql = sSql & ",tb1.H01402 As tb1_H01402"
        sSql = sSql & ",tb1.H01502 As tb1_H01502"
        sSql = sSql & ",tb1.H01602 As tb1_H01602"
        sSql = sSql & ",tb1.H01702 As tb1_H01702"
        sSql = sSql & ",tb1.H01802 As tb1_H01802"
        sSql = sSql & ",tb1.H01902 As tb1_H01902"
        sSql = sSql & ",tb1.H02002 As tb1_H02002"
        sSql = sSql & ",tb1.H02202 As tb1_H02202"
        sSql = sSql & ",tb2.H02302 As tb2_H02302"
        sSql = sSql & ",tb2.H02402 As tb2_H02402"
        sSql = sSql & ",tb2.H02502 As tb2_H02502"
        sSql = sSql & ",tb2.H02602 As tb2_H02602"
        sSql = sSql & ",tb3.H09302 As tb3_H09302"
        sSql = sSql & ",tb3.H09402 As tb3_H09402"
        sSql = sSql & ",tb3.H09502 As tb3_H09502"
        sSql = sSql & ",tb3.H09602 As tb3_H09602"
        sSql = sSql & ",tb1.H04102 As tb1_H04102"
        sSql = sSql & ",tb2.H05302 As tb2_H05302"
        sSql = sSql & ",tb2.H05402 As tb2_H05402"
        sSql = sSql & ",tb2.H05502 As tb2_H05502"
        sSql = sSql & ",tb2.H05602 As tb2_H05602"
        sSql = sSql & ",tb2.H05702 As tb2_H05702"
        sSql = sSql & ",tb2.H05802 As tb2_H05802"
        sSql = sSql & ",tb2.H05902 As tb2_H05902"
        sSql = sSql & ",tb2.H06002 As tb2_H06002"
        sSql = sSql & ",tb2.H06302 As tb2_H06302"
        sSql = sSql & ",tb2.H06402 As tb2_H06402"
        sSql = sSql & ",tb2.H06502 As tb2_H06502"
        sSql = sSql & ",tb2.H06602 As tb2_H06602"
        sSql = sSql & ",tb3.H11302 As tb3_H11302"
        sSql = sSql & ",tb3.H11402 As tb3_H11402"
        sSql = sSql & ",tb3.H11502 As tb3_H11502"
        sSql = sSql & ",tb3.H11602 As tb3_H11602"

        ' The suffix 03 block is the third copy of the 37 names, and its values fill the headers
        ' ending in B.
        sSql = sSql & ",tb1.H01003 As tb1_H01003"
        sSql = sSql & ",tb1.H01103 As tb1_H01103"
        sSql = sSql & ",tb1.H01203 As tb1_H01203"
        sSql = sSql & ",tb1.H01303 As tb1_H01303"
        sSql = sSql & ",tb1.H01403 As tb1_H01403"
        sSql = sSql & ",tb1.H01503 As tb1_H01503"
        sSql = sSql & ",tb1.H01603 As tb1_H01603"
        sSql = sSql & ",tb1.H01703 As tb1_H01703"
        sSql = sSql & ",tb1.H01803 As tb1_H01803"
        sSql = sSql & ",tb1.H01903 As tb1_H01903"
        sSql = sSql & ",tb1.H02003 As tb1_H02003"
        sSql = sSql & ",tb1.H02203 As tb1_H02203"
        sSql = sSql & ",tb2.H02303 As tb2_H02303"
        sSql = sSql & ",tb2.H02403 As tb2_H02403"
        sSql = sSql & ",tb2.H02503 As tb2_H02503"
        sSql = sSql & ",tb2.H02603 As tb2_H02603"
        sSql = sSql & ",tb3.H09303 As tb3_H09303"
        sSql = sSql & ",tb3.H09403 As tb3_H09403"
        sSql = sSql & ",tb3.H09503 As tb3_H09503"
        sSql = sSql & ",tb3.H09603 As tb3_H09603"
        sSql = sSql & ",tb1.H04103 As tb1_H04103"
        sSql = sSql & ",tb2.H05303 As tb2_H05303"
        sSql = sSql & ",tb2.H05403 As tb2_H05403"
        sSql = sSql & ",tb2.H05503 As tb2_H05503"
        sSql = sSql & ",tb2.H05603 As tb2_H05603"
        sSql = sSql & ",tb2.H05703 As tb2_H05703"
        sSql = sSql & ",tb2.H05803 As tb2_H05803"
        sSql = sSql & ",tb2.H05903 As tb2_H05903"
        sSql = sSql & ",tb2.H06003 As tb2_H06003"
        sSql = sSql & ",tb2.H06303 As tb2_H06303"
        sSql = sSql & ",tb2.H06403 As tb2_H06403"
        sSql = sSql & ",tb2.H06503 As tb2_H06503"
        sSql = sSql & ",tb2.H06603 As tb2_H06603"
        sSql = sSql & ",tb3.H11303 As tb3_H11303"
        sSql = sSql & ",tb3.H11403 As tb3_H11403"
        sSql = sSql & ",tb3.H11503 As tb3_H11503"
        sSql = sSql & ",tb3.H11603 As tb3_H11603"

        ' The suffix 04 block is the fourth copy of the 37 names, and its values fill the headers
        ' ending in C.
        sSql = sSql & ",tb1.H01004 As tb1_H01004"
        sSql = sSql & ",tb1.H01104 As tb1_H01104"
        sSql = sSql & ",tb1.H01204 As tb1_H01204"
        sSql = sSql & ",tb1.H01304 As tb1_H01304"
        sSql = sSql & ",tb1.H01404 As tb1_H01404"
        sSql = sSql & ",tb1.H01504 As tb1_H01504"
        sSql = sSql & ",tb1.H01604 As tb1_H01604"
        sSql = sSql & ",tb1.H01704 As tb1_H01704"
        sSql = sSql & ",tb1.H01804 As tb1_H01804"
        sSql = sSql & ",tb1.H01904 As tb1_H01904"
        sSql = sSql & ",tb1.H02004 As tb1_H02004"
        sSql = sSql & ",tb1.H02204 As tb1_H02204"
        sSql = sSql & ",tb2.H02304 As tb2_H02304"
        sSql = sSql & ",tb2.H02404 As tb2_H02404"
        sSql = sSql & ",tb2.H02504 As tb2_H02504"
        sSql = sSql & ",tb2.H02604 As tb2_H02604"
        sSql = sSql & ",tb3.H09304 As tb3_H09304"
        sSql = sSql & ",tb3.H09404 As tb3_H09404"
        sSql = sSql & ",tb3.H09504 As tb3_H09504"
        sSql = sSql & ",tb3.H09604 As tb3_H09604"
        sSql = sSql & ",tb1.H04104 As tb1_H04104"
        sSql = sSql & ",tb2.H05304 As tb2_H05304"
        sSql = sSql & ",tb2.H05404 As tb2_H05404"
        sSql = sSql & ",tb2.H05504 As tb2_H05504"
        sSql = sSql & ",tb2.H05604 As tb2_H05604"
        sSql = sSql & ",tb2.H05704 As tb2_H05704"
        sSql = sSql & ",tb2.H05804 As tb2_H05804"
        sSql = sSql & ",tb2.H05904 As tb2_H05904"
        sSql = sSql & ",tb2.H06004 As tb2_H06004"
        sSql = sSql & ",tb2.H06304 As tb2_H06304"
        sSql = sSql & ",tb2.H06404 As tb2_H06404"
        sSql = sSql & ",tb2.H06504 As tb2_H06504"
        sSql = sSql & ",tb2.H06604 As tb2_H06604"
        sSql = sSql & ",tb3.H11304 As tb3_H11304"
        sSql = sSql & ",tb3.H11404 As tb3_H11404"
        sSql = sSql & ",tb3.H11504 As tb3_H11504"
        sSql = sSql & ",tb3.H11604 As tb3_H11604"

        sSql = sSql & ",tb1.H011I As tb1_H011I"
        sSql = sSql & ",tb1.H012I As tb1_H012I"
        sSql = sSql & ",tb1.H013I As tb1_H013I"
        sSql = sSql & ",tb1.H014I As tb1_H014I"
        sSql = sSql & ",tb1.H015I As tb1_H015I"
        sSql = sSql & ",tb1.H016I As tb1_H016I"
        sSql = sSql & ",tb1.H017I As tb1_H017I"
        sSql = sSql & ",tb1.H018I As tb1_H018I"
        sSql = sSql & ",tb1.H019I As tb1_H019I"
        sSql = sSql & ",tb1.H020I As tb1_H020I"
        sSql = sSql & ",tb1.H022I As tb1_H022I"
        sSql = sSql & ",tb2.H023I As tb2_H023I"
        sSql = sSql & ",tb2.H024I As tb2_H024I"
        sSql = sSql & ",tb2.H025I As tb2_H025I"
        sSql = sSql & ",tb2.H026I As tb2_H026I"
        sSql = sSql & ",tb3.H093I As tb3_H093I"
        sSql = sSql & ",tb3.H094I As tb3_H094I"
        sSql = sSql & ",tb3.H095I As tb3_H095I"
        sSql = sSql & ",tb3.H096I As tb3_H096I"
        sSql = sSql & ",tb2.H053I As tb2_H053I"
        sSql = sSql & ",tb2.H054I As tb2_H054I"
        sSql = sSql & ",tb2.H055I As tb2_H055I"
        sSql = sSql & ",tb2.H056I As tb2_H056I"
        sSql = sSql & ",tb2.H057I As tb2_H057I"
        sSql = sSql & ",tb2.H058I As tb2_H058I"
        sSql = sSql & ",tb2.H059I As tb2_H059I"
        sSql = sSql & ",tb2.H060I As tb2_H060I"
        sSql = sSql & ",tb2.H063I As tb2_H063I"
        sSql = sSql & ",tb2.H064I As tb2_H064I"
        sSql = sSql & ",tb2.H065I As tb2_H065I"
        sSql = sSql & ",tb2.H066I As tb2_H066I"
        sSql = sSql & ",tb3.H113I As tb3_H113I"
        sSql = sSql & ",tb3.H114I As tb3_H114I"
        sSql = sSql & ",tb3.H115I As tb3_H115I"
        sSql = sSql & ",tb3.H116I As tb3_H116I"

        ' All three tables are read under the aliases tb1, tb2 and tb3 used by the select list
        ' above. The filter conditions test only tb1's key columns.
        sSql = sSql & " from 様式22HF1N As tb1 "
        ' These are inner joins, so an insurer is exported only if all three tables hold a row for
        ' the same year, prefecture and insurer. A row missing from any one table drops that
        ' insurer from the file.
        sSql = sSql & " inner join 様式22HF12N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined on the same three keys as tb2. Take g選択 = 0 with pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ "07" and
        ' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ "005": Val turns them into 7 and 5, so the filter reads tb1.都道府県番号=7 and
        ' ((0=0 and tb1.保険者番号=5) or (0=1 and ...)). The second branch can never be true, and only
        ' insurer 5 of prefecture 7 remains for the given year.
        sSql = sSql & " inner join 様式22HF13N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' The choice between one insurer and all selected insurers is made inside the SQL. g選択 is
        ' written in as a literal, so 0 matches only the given insurer number and 1 matches only
        ' insurers whose master row has SEL = 1. Any other value matches nothing and gives a
        ' header-only file, which is then deleted. The year is quoted with its single quotes
        ' doubled. The prefecture and insurer numbers pass through Val, so non-numeric text
        ' becomes 0. With 1, an insurer that has no master row compares as null and is left out.
        sSql = sSql & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" +
                                         "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Sorting by year, prefecture and insurer number fixes the row order in the file.
        sSql = sSql & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        基22F1続CSV出力 = False

        Dim enc As Encoding
        ' Code page 932 is Shift-JIS, so every value written must be representable in it.
        enc = System.Text.Encoding.GetEncoding(932)
        ' False means any existing file at pPATH is overwritten. The writer is opened before Try,
        ' so if opening fails, no Finally step runs and CHKCNT is unchanged.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)
        ' wFlg stays True while the writer is open. Finally therefore closes it only when the Try
        ' block failed before its own Close.
        wFlg = True
        ' Writing the header, running the query and building every row all happen inside Try. A
        ' failure at any of these steps therefore reaches the same Finally cleanup: the writer is
        ' closed, the file is deleted and the reader is disposed.
        Try
            '' CSV形式 データ作成
            Dim buf As String = ""
            ' Every header name is written inside double quotes. The third and fourth header
            ' fields stand above the insurer number and the insurer name in each data row.
            buf = buf & """年度"""
            buf = buf & ",""都道府県番号"""
            buf = buf & ",""市町村番号"""
            buf = buf & ",""市町村名"""

            ' The header order is the column order of every data row, and the data lines below
            ' must follow it one for one. The select-list order does not matter, because values
            ' are read by alias. Each of the four numbered blocks has 37 columns, with #041 placed
            ' after #060.
            buf = buf & ",""#010"""
            buf = buf & ",""#011"""
            buf = buf & ",""#012"""
            buf = buf & ",""#013"""
            buf = buf & ",""#014"""
            buf = buf & ",""#015"""
            buf = buf & ",""#016"""
            buf = buf & ",""#017"""
            buf = buf & ",""#018"""
            buf = buf & ",""#019"""
            buf = buf & ",""#020"""
            buf = buf & ",""#022"""
            buf = buf & ",""#023"""
            buf = buf & ",""#024"""
            buf = buf & ",""#025"""
            buf = buf & ",""#026"""
            buf = buf & ",""#093"""
            buf = buf & ",""#094"""
            buf = buf & ",""#095"""
            buf = buf & ",""#096"""
            buf = buf & ",""#053"""
            buf = buf & ",""#054"""
            buf = buf & ",""#055"""
            buf = buf & ",""#056"""
            buf = buf & ",""#057"""
            buf = buf & ",""#058"""
            buf = buf & ",""#059"""
            buf = buf & ",""#060"""
            buf = buf & ",""#041"""
            buf = buf & ",""#063"""
            buf = buf & ",""#064"""
            buf = buf & ",""#065"""
            buf = buf & ",""#066"""
            buf = buf & ",""#113"""
            buf = buf & ",""#114"""
            buf = buf & ",""#115"""
            buf = buf & ",""#116"""

            ' The A headers label the suffix 02 values. They keep the same 37-column order as the
            ' unsuffixed block, including #041 after #060.
            buf = buf & ",""#010A"""
            buf = buf & ",""#011A"""
            buf = buf & ",""#012A"""
            buf = buf & ",""#013A"""
            buf = buf & ",""#014A"""
            buf = buf & ",""#015A"""
            buf = buf & ",""#016A"""
            buf = buf & ",""#017A"""
            buf = buf & ",""#018A"""
            buf = buf & ",""#019A"""
            buf = buf & ",""#020A"""
            buf = buf & ",""#022A"""
            buf = buf & ",""#023A"""
            buf = buf & ",""#024A"""
            buf = buf & ",""#025A"""
            buf = buf & ",""#026A"""
            buf = buf & ",""#093A"""
            buf = buf & ",""#094A"""
            buf = buf & ",""#095A"""
            buf = buf & ",""#096A"""
            buf = buf & ",""#053A"""
            buf = buf & ",""#054A"""
            buf = buf & ",""#055A"""
            buf = buf & ",""#056A"""
            buf = buf & ",""#057A"""
            buf = buf & ",""#058A"""
            buf = buf & ",""#059A"""
            buf = buf & ",""#060A"""
            buf = buf & ",""#041A"""
            buf = buf & ",""#063A"""
            buf = buf & ",""#064A"""
            buf = buf & ",""#065A"""
            buf = buf & ",""#066A"""
            buf = buf & ",""#113A"""
            buf = buf & ",""#114A"""
            buf = buf & ",""#115A"""
            buf = buf & ",""#116A"""

            ' The B headers label the suffix 03 values, in the same 37-column order.
            buf = buf & ",""#010B"""
            buf = buf & ",""#011B"""
            buf = buf & ",""#012B"""
            buf = buf & ",""#013B"""
            buf = buf & ",""#014B"""
            buf = buf & ",""#015B"""
            buf = buf & ",""#016B"""
            buf = buf & ",""#017B"""
            buf = buf & ",""#018B"""
            buf = buf & ",""#019B"""
            buf = buf & ",""#020B"""
            buf = buf & ",""#022B"""
            buf = buf & ",""#023B"""
            buf = buf & ",""#024B"""
            buf = buf & ",""#025B"""
            buf = buf & ",""#026B"""
            buf = buf & ",""#093B"""
            buf = buf & ",""#094B"""
            buf = buf & ",""#095B"""
            buf = buf & ",""#096B"""
            buf = buf & ",""#053B"""
            buf = buf & ",""#054B"""
            buf = buf & ",""#055B"""
            buf = buf & ",""#056B"""
            buf = buf & ",""#057B"""
            buf = buf & ",""#058B"""
            buf = buf & ",""#059B"""
            buf = buf & ",""#060B"""
            buf = buf & ",""#041B"""
            buf = buf & ",""#063B"""
            buf = buf & ",""#064B"""
            buf = buf & ",""#065B"""
            buf = buf & ",""#066B"""
            buf = buf & ",""#113B"""
            buf = buf & ",""#114B"""
            buf = buf & ",""#115B"""
            buf = buf & ",""#116B"""

            ' The C headers label the suffix 04 values, in the same 37-column order.
            buf = buf & ",""#010C"""
            buf = buf & ",""#011C"""
            buf = buf & ",""#012C"""
            buf = buf & ",""#013C"""
            buf = buf & ",""#014C"""
            buf = buf & ",""#015C"""
            buf = buf & ",""#016C"""
            buf = buf & ",""#017C"""
            buf = buf & ",""#018C"""
            buf = buf & ",""#019C"""
            buf = buf & ",""#020C"""
            buf = buf & ",""#022C"""
            buf = buf & ",""#023C"""
            buf = buf & ",""#024C"""
            buf = buf & ",""#025C"""
            buf = buf & ",""#026C"""
            buf = buf & ",""#093C"""
            buf = buf & ",""#094C"""
            buf = buf & ",""#095C"""
            buf = buf & ",""#096C"""
            buf = buf & ",""#053C"""
            buf = buf & ",""#054C"""
            buf = buf & ",""#055C"""
            buf = buf & ",""#056C"""
            buf = buf & ",""#057C"""
            buf = buf & ",""#058C"""
            buf = buf & ",""#059C"""
            buf = buf & ",""#060C"""
            buf = buf & ",""#041C"""
            buf = buf & ",""#063C"""
            buf = buf & ",""#064C"""
            buf = buf & ",""#065C"""
            buf = buf & ",""#066C"""
            buf = buf & ",""#113C"""
            buf = buf & ",""#114C"""
            buf = buf & ",""#115C"""
            buf = buf & ",""#116C"""

            buf = buf & ",""#011I"""
            buf = buf & ",""#012I"""
            buf = buf & ",""#013I"""
            buf = buf & ",""#014I"""
            buf = buf & ",""#015I"""
            buf = buf & ",""#016I"""
            buf = buf & ",""#017I"""
            buf = buf & ",""#018I"""
            buf = buf & ",""#019I"""
            buf = buf & ",""#020I"""
            buf = buf & ",""#022I"""
            buf = buf & ",""#023I"""
            buf = buf & ",""#024I"""
            buf = buf & ",""#025I"""
            buf = buf & ",""#026I"""
            buf = buf & ",""#093I"""
            buf = buf & ",""#094I"""
            buf = buf & ",""#095I"""
            buf = buf & ",""#096I"""
            buf = buf & ",""#053I"""
            buf = buf & ",""#054I"""
            buf = buf & ",""#055I"""
            buf = buf & ",""#056I"""
            buf = buf & ",""#057I"""
            buf = buf & ",""#058I"""
            buf = buf & ",""#059I"""
            buf = buf & ",""#060I"""
            buf = buf & ",""#063I"""
            buf = buf & ",""#064I"""
            buf = buf & ",""#065I"""
            buf = buf & ",""#066I"""
            buf = buf & ",""#113I"""
            buf = buf & ",""#114I"""
            buf = buf & ",""#115I"""
            buf = buf & ",""#116I"""

            ' The header line is written before the query runs, so the file always exists while
            ' the query runs. If no data rows follow, Finally removes it.
            sw.WriteLine(buf)

            ' OUTCNT counts data rows only, not the header. It is reset before the query, so a run
            ' that writes no rows leaves 0 and the file is deleted in Finally.
            OUTCNT = 0

            ''                 デ?タ取得
            dr = DBC.ExecuteSql2(sSql)
            ' With no rows the loop is skipped and only the header is written, which Finally then
            ' deletes.
            If dr.HasRows Then
                ' work_ymd only receives the year converted to Date; the year field itself is
                ' built from the reader value.
                Dim work_ymd As Date
                Do While dr.Read()
                    ' Assigning the reader value to a Date converts it. A year value that cannot
                    ' be read as a date throws here, and Catch then turns the whole run into an
                    ' exception with the file deleted.
                    work_ymd = dr("tb1_年度")
                    ' wRec is cleared at the start of each row, so no text carries over from the
                    ' previous insurer.
                    wRec = ""
                    ' A year stored as 2019/01/01 is moved five months forward, to 2019/06/01,
                    ' before conversion, so its era name and era year are taken from that later
                    ' date. Every other year is converted as stored.
                    If dr("tb1_年度") = "2019/01/01" Then
                        ' DateAdd with "M" adds calendar months. CStr turns the resulting date
                        ' into text, and GetWareki2 formats it with the pattern ggJJ年度. The
                        ' formatted text is wrapped in double quotes as it stands, with no
                        ' doubling of quotes inside it.
                        wRec = wRec & """" & GetWareki2(CStr(DateAdd("M", 5, dr("tb1_年度"))), "ggJJ年度") & """"
                    Else
                        ' For every other year the stored value goes to GetWareki2 unchanged, and
                        ' the result is quoted the same way.
                        wRec = wRec & """" & GetWareki2(CStr(dr("tb1_年度")), "ggJJ年度") & """"
                    End If

                    ' The prefecture is padded to two digits and the insurer to three; for example
                    ' 7 becomes "07" and 5 becomes "005". Val turns non-numeric text into 0.
                    wRec = wRec & "," & Val(dr("tb1_都道府県番号")).ToString("00")
                    ' Val returns a Double, and ToString("000") pads it to at least three digits.
                    ' For example, 5 gives "005", 1234 stays "1234", and a non-numeric value that
                    ' became 0 gives "000".
                    wRec = wRec & "," & Val(dr("tb1_保険者番号")).ToString("000")
                    ' The insurer name is looked up with one extra query per row, using the raw
                    ' prefecture and insurer numbers in the condition. The name is written in
                    ' double quotes.
                    wRec = wRec & ",""" & Refer("保険者マスタ", "HNM",
                                       ("TCD=" & dr("tb1_都道府県番号") & " AND " &
                                        "HCD" & "=" & dr("tb1_保険者番号"))) & """"

                    '' ""で出力する必要あり
                    wRec = wRec & "," & If(Not IsDBNull(dr("tb1_H01001")) AndAlso dr("tb1_H01001").Length > 0, """" & Replace(CStr(dr("tb1_H01001")), """", """""") & """", "")
                    ' Apart from the first, quoted column of each block, values are written
                    ' unquoted, as the reader returns them. A null concatenates as an empty string
                    ' and gives an empty field.
                    wRec = wRec & "," & dr("tb1_H01101")
                    ' The quoted H010 value above doubles any double quote inside it. For example,
                    ' ab"c is written as "ab""c". A null or zero-length value gives an empty field
                    ' with no quotes at all.
                    wRec = wRec & "," & dr("tb1_H01201")
                    wRec = wRec & "," & dr("tb1_H01301")
                    wRec = wRec & "," & dr("tb1_H01401")
                    wRec = wRec & "," & dr("tb1_H01501")
                    wRec = wRec & "," & dr("tb1_H01601")
                    wRec = wRec & "," & dr("tb1_H01701")
                    wRec = wRec & "," & dr("tb1_H01801")
                    wRec = wRec & "," & dr("tb1_H01901")
                    wRec = wRec & "," & dr("tb1_H02001")
                    wRec = wRec & "," & dr("tb1_H02201")
                    wRec = wRec & "," & dr("tb2_H02301")
                    wRec = wRec & "," & dr("tb2_H02401")
                    wRec = wRec & "," & dr("tb2_H02501")
                    wRec = wRec & "," & dr("tb2_H02601")
                    wRec = wRec & "," & dr("tb3_H09301")
                    wRec = wRec & "," & dr("tb3_H09401")
                    wRec = wRec & "," & dr("tb3_H09501")
                    wRec = wRec & "," & dr("tb3_H09601")
                    ' Within this block the tb2 values H053 to H060 come straight after tb3's
                    ' H096. H041 is held back until after H060 to match the header.
                    wRec = wRec & "," & dr("tb2_H05301")
                    wRec = wRec & "," & dr("tb2_H05401")
                    wRec = wRec & "," & dr("tb2_H05501")
                    wRec = wRec & "," & dr("tb2_H05601")
                    wRec = wRec & "," & dr("tb2_H05701")
                    wRec = wRec & "," & dr("tb2_H05801")
                    wRec = wRec & "," & dr("tb2_H05901")
                    wRec = wRec & "," & dr("tb2_H06001")
                    ' H041 is written here, after H060, so that it sits under #041 in the header,
                    ' not in its select-list position. The same holds in the other three blocks.
                    wRec = wRec & "," & dr("tb1_H04101")
                    ' After H041 the row goes back to tb2 for H063 to H066. The tb3 values H113 to
                    ' H116 then close the block at its 37th value.
                    wRec = wRec & "," & dr("tb2_H06301")
                    wRec = wRec & "," & dr("tb2_H06401")
                    wRec = wRec & "," & dr("tb2_H06501")
                    wRec = wRec & "," & dr("tb2_H06601")
                    wRec = wRec & "," & dr("tb3_H11301")
                    wRec = wRec & "," & dr("tb3_H11401")
                    wRec = wRec & "," & dr("tb3_H11501")
                    wRec = wRec & "," & dr("tb3_H11601")

                    '' ""で出力する必要あり
                    wRec = wRec & "," & If(Not IsDBNull(dr("tb1_H01002")) AndAlso dr("tb1_H01002").Length > 0, """" & Replace(CStr(dr("tb1_H01002")), """", """""") & """", "")
                    ' This second block follows the first block's order exactly and lands under
                    ' the A headers. A column added to one block has to be added at the same
                    ' position in all four blocks, in the select list and in all four header
                    ' blocks.
                    wRec = wRec & "," & dr("tb1_H01102")
                    wRec = wRec & "," & dr("tb1_H01202")
                    wRec = wRec & "," & dr("tb1_H01302")
                    wRec = wRec & "," & dr("tb1_H01402")
                    wRec = wRec & "," & dr("tb1_H01502")
                    wRec = wRec & "," & dr("tb1_H01602")
                    wRec = wRec & "," & dr("tb1_H01702")
                    wRec = wRec & "," & dr("tb1_H01802")
                    wRec = wRec & "," & dr("tb1_H01902")
                    wRec = wRec & "," & dr("tb1_H02002")
                    wRec = wRec & "," & dr("tb1_H02202")
                    wRec = wRec & "," & dr("tb2_H02302")
                    wRec = wRec & "," & dr("tb2_H02402")
                    wRec = wRec & "," & dr("tb2_H02502")
                    wRec = wRec & "," & dr("tb2_H02602")
                    wRec = wRec & "," & dr("tb3_H09302")
                    wRec = wRec & "," & dr("tb3_H09402")
                    wRec = wRec & "," & dr("tb3_H09502")
                    wRec = wRec & "," & dr("tb3_H09602")
                    wRec = wRec & "," & dr("tb2_H05302")
                    wRec = wRec & "," & dr("tb2_H05402")
                    wRec = wRec & "," & dr("tb2_H05502")
                    wRec = wRec & "," & dr("tb2_H05602")
                    wRec = wRec & "," & dr("tb2_H05702")
                    wRec = wRec & "," & dr("tb2_H05802")
                    wRec = wRec & "," & dr("tb2_H05902")
                    wRec = wRec & "," & dr("tb2_H06002")
                    wRec = wRec & "," & dr("tb1_H04102")
                    wRec = wRec & "," & dr("tb2_H06302")
                    wRec = wRec & "," & dr("tb2_H06402")
                    wRec = wRec & "," & dr("tb2_H06502")
                    wRec = wRec & "," & dr("tb2_H06602")
                    wRec = wRec & "," & dr("tb3_H11302")
                    wRec = wRec & "," & dr("tb3_H11402")
                    wRec = wRec & "," & dr("tb3_H11502")
                    wRec = wRec & "," & dr("tb3_H11602")

                    '' ""で出力する必要あり
                    wRec = wRec & "," & If(Not IsDBNull(dr("tb1_H01003")) AndAlso dr("tb1_H01003").Length > 0, """" & Replace(CStr(dr("tb1_H01003")), """", """""") & """", "")
                    ' The third block, suffix 03, fills the B headers in the same 37-value order.
                    ' H041 again comes after H060.
                    wRec = wRec & "," & dr("tb1_H01103")
                    wRec = wRec & "," & dr("tb1_H01203")
                    wRec = wRec & "," & dr("tb1_H01303")
                    wRec = wRec & "," & dr("tb1_H01403")
                    wRec = wRec & "," & dr("tb1_H01503")
                    wRec = wRec & "," & dr("tb1_H01603")
                    wRec = wRec & "," & dr("tb1_H01703")
                    wRec = wRec & "," & dr("tb1_H01803")
                    wRec = wRec & "," & dr("tb1_H01903")
                    wRec = wRec & "," & dr("tb1_H02003")
                    wRec = wRec & "," & dr("tb1_H02203")
                    wRec = wRec & "," & dr("tb2_H02303")
                    wRec = wRec & "," & dr("tb2_H02403")
                    wRec = wRec & "," & dr("tb2_H02503")
                    wRec = wRec & "," & dr("tb2_H02603")
                    wRec = wRec & "," & dr("tb3_H09303")
                    wRec = wRec & "," & dr("tb3_H09403")
                    wRec = wRec & "," & dr("tb3_H09503")
                    wRec = wRec & "," & dr("tb3_H09603")
                    wRec = wRec & "," & dr("tb2_H05303")
                    wRec = wRec & "," & dr("tb2_H05403")
                    wRec = wRec & "," & dr("tb2_H05503")
                    wRec = wRec & "," & dr("tb2_H05603")
                    wRec = wRec & "," & dr("tb2_H05703")
                    wRec = wRec & "," & dr("tb2_H05803")
                    wRec = wRec & "," & dr("tb2_H05903")
                    wRec = wRec & "," & dr("tb2_H06003")
                    wRec = wRec & "," & dr("tb1_H04103")
                    wRec = wRec & "," & dr("tb2_H06303")
                    wRec = wRec & "," & dr("tb2_H06403")
                    wRec = wRec & "," & dr("tb2_H06503")
                    wRec = wRec & "," & dr("tb2_H06603")
                    wRec = wRec & "," & dr("tb3_H11303")
                    wRec = wRec & "," & dr("tb3_H11403")
                    wRec = wRec & "," & dr("tb3_H11503")
                    wRec = wRec & "," & dr("tb3_H11603")

                    '' ""で出力する必要あり
                    wRec = wRec & "," & If(Not IsDBNull(dr("tb1_H01004")) AndAlso dr("tb1_H01004").Length > 0, """" & Replace(CStr(dr("tb1_H01004")), """", """""") & """", "")
                    ' The fourth block, suffix 04, fills the C headers in the same order. Its last
                    ' value, H116, is the 152nd field of the line.
                    wRec = wRec & "," & dr("tb1_H01104")
                    wRec = wRec & "," & dr("tb1_H01204")
                    wRec = wRec & "," & dr("tb1_H01304")
                    wRec = wRec & "," & dr("tb1_H01404")
                    wRec = wRec & "," & dr("tb1_H01504")
                    wRec = wRec & "," & dr("tb1_H01604")
                    wRec = wRec & "," & dr("tb1_H01704")
                    wRec = wRec & "," & dr("tb1_H01804")
                    wRec = wRec & "," & dr("tb1_H01904")
                    wRec = wRec & "," & dr("tb1_H02004")
                    wRec = wRec & "," & dr("tb1_H02204")
                    wRec = wRec & "," & dr("tb2_H02304")
                    wRec = wRec & "," & dr("tb2_H02404")
                    wRec = wRec & "," & dr("tb2_H02504")
                    wRec = wRec & "," & dr("tb2_H02604")
                    wRec = wRec & "," & dr("tb3_H09304")
                    wRec = wRec & "," & dr("tb3_H09404")
                    wRec = wRec & "," & dr("tb3_H09504")
                    wRec = wRec & "," & dr("tb3_H09604")
                    wRec = wRec & "," & dr("tb2_H05304")
                    wRec = wRec & "," & dr("tb2_H05404")
                    wRec = wRec & "," & dr("tb2_H05504")
                    wRec = wRec & "," & dr("tb2_H05604")
                    wRec = wRec & "," & dr("tb2_H05704")
                    wRec = wRec & "," & dr("tb2_H05804")
                    wRec = wRec & "," & dr("tb2_H05904")
                    wRec = wRec & "," & dr("tb2_H06004")
                    wRec = wRec & "," & dr("tb1_H04104")
                    wRec = wRec & "," & dr("tb2_H06304")
                    wRec = wRec & "," & dr("tb2_H06404")
                    wRec = wRec & "," & dr("tb2_H06504")
                    wRec = wRec & "," & dr("tb2_H06604")
                    wRec = wRec & "," & dr("tb3_H11304")
                    wRec = wRec & "," & dr("tb3_H11404")
                    wRec = wRec & "," & dr("tb3_H11504")
                    wRec = wRec & "," & dr("tb3_H11604")

                    wRec = wRec & "," & dr("tb1_H011I")
                    wRec = wRec & "," & dr("tb1_H012I")
                    wRec = wRec & "," & dr("tb1_H013I")
                    wRec = wRec & "," & dr("tb1_H014I")
                    wRec = wRec & "," & dr("tb1_H015I")
                    wRec = wRec & "," & dr("tb1_H016I")
                    wRec = wRec & "," & dr("tb1_H017I")
                    wRec = wRec & "," & dr("tb1_H018I")
                    wRec = wRec & "," & dr("tb1_H019I")
                    wRec = wRec & "," & dr("tb1_H020I")
                    wRec = wRec & "," & dr("tb1_H022I")
                    wRec = wRec & "," & dr("tb2_H023I")
                    wRec = wRec & "," & dr("tb2_H024I")
                    wRec = wRec & "," & dr("tb2_H025I")
                    wRec = wRec & "," & dr("tb2_H026I")
                    wRec = wRec & "," & dr("tb3_H093I")
                    wRec = wRec & "," & dr("tb3_H094I")
                    wRec = wRec & "," & dr("tb3_H095I")
                    wRec = wRec & "," & dr("tb3_H096I")
                    wRec = wRec & "," & dr("tb2_H053I")
                    wRec = wRec & "," & dr("tb2_H054I")
                    wRec = wRec & "," & dr("tb2_H055I")
                    wRec = wRec & "," & dr("tb2_H056I")
                    wRec = wRec & "," & dr("tb2_H057I")
                    wRec = wRec & "," & dr("tb2_H058I")
                    wRec = wRec & "," & dr("tb2_H059I")
                    wRec = wRec & "," & dr("tb2_H060I")
                    wRec = wRec & "," & dr("tb2_H063I")
                    wRec = wRec & "," & dr("tb2_H064I")
                    wRec = wRec & "," & dr("tb2_H065I")
                    wRec = wRec & "," & dr("tb2_H066I")
                    wRec = wRec & "," & dr("tb3_H113I")
                    wRec = wRec & "," & dr("tb3_H114I")
                    wRec = wRec & "," & dr("tb3_H115I")
                    wRec = wRec & "," & dr("tb3_H116I")

                    ' Only the data lines pass through CNM_CUT before they are written. The header
                    ' line is written as built.
                    sw.WriteLine(CNM_CUT(wRec))
                    ' OUTCNT is not declared in this method, so after a successful return it still
                    ' holds this call's data-row count for the caller. It goes up only after a
                    ' line has been written.
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the file before Finally checks the row count. Clearing wFlg
            ' keeps Finally from closing the writer a second time.
            sw.Close()
            ' If the Try block reaches this point, the writer is already closed. Finally then
            ' skips its own Close and goes straight to the row-count check.
            wFlg = False
        Catch ex As Exception
            ' The method name is put in front of the message, and the original exception is kept
            ' as the inner one. Finally still runs, so the writer is closed and the reader
            ' disposed before the exception leaves.
            OUTCNT = 0
            ' Because the exception is thrown, the statement that sets the return value to True
            ' after End Try never runs on this path.
            Throw New Exception("基22F1続CSV出力 " & ex.Message, ex)
        Finally
            ' wFlg is True here only when an exception was raised after the writer opened and
            ' before the Close in Try. Closing it releases the file, so the Delete below can
            ' remove it.
            If wFlg = True Then
                sw.Close()
            End If
            ' A file holding only the header is deleted. A failure sets OUTCNT to 0 in Catch, so a
            ' partly written file is deleted too and nothing is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                ' The deleted file is the one this call just created or overwrote. If Delete
                ' itself throws inside Finally, that exception replaces any exception already
                ' leaving the method.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is not reset here, so it carries a running total across calls. This call
                ' adds its own row count.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on every path. It is still Nothing if the query call itself
            ' failed.
            If dr IsNot Nothing Then
                ' Disposing the reader ends the row reading even when the loop stopped early
                ' because of an error.
                dr.Dispose()
            End If
        End Try

        基22F1続CSV出力 = True
    End Function


End Class
