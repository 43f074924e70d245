Imports System
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CHKIB.Common
Imports CHKIB.ClsSekkei

Partial Public Class CSVCLASS

#Region "基24F4CSV出力"
    ''' <summary>
    ''' Writes one CSV to pPATH for year pﾈﾝﾄﾞ and prefecture pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. With g選択 = 0, only the
    ''' insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is exported. With g選択 = 1, all insurers marked SEL=1 are exported and
    ''' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is ignored. Results go to the file and to the class members OUTCNT and CHKCNT.
    ''' </summary>
    Function 基24F4CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim bln As Boolean
        ' Set to False at the start and set to True only after the Try block ends. The Catch
        ' always rethrows, so the False value is never handed back to a caller.
        Dim RTN As Boolean

        ' Starting at Nothing lets Finally tell whether a reader was ever assigned. If the header
        ' write or ExecuteSql2 throws, the variable is still Nothing and Finally skips Dispose.
        Dim datareader1 As System.Data.Odbc.OdbcDataReader = Nothing
        ' The statement is built in five appends: column list, from clause, the tb2 join, the tb3
        ' join, and the where clause, followed by the order clause. Each later piece starts with a
        ' space, so the parts never run together.
        Dim strSQL As String = ""
        ' One buffer serves the header first and then every data row. It is set back to "" before
        ' each use, so nothing from an earlier line leaks into the next.
        Dim OutLine As String = ""

        Dim WK_NENDO As Date

        Dim wf As StreamWriter

        ' The return value starts out as failure. Only running past the whole Try block changes
        ' it.
        RTN = False

        ' Every column gets an alias made of the table alias, an underscore and the column name,
        ' for example tb2.H11201 becomes tb2_H11201. The reader looks values up by these aliases,
        ' so the order of this list does not affect the CSV; the order of the appends further down
        ' does. The list has the three key columns, four blocks of 39 columns with suffixes 01 to
        ' 04, and one block of 38 columns ending in I, which makes 197 in all.
        strSQL = "select " &
          " tb1.年度 As tb1_年度" &
          ",tb1.都道府県番号 As tb1_都道府県番号" &
          ",tb1.保険者番号 As tb1_保険者番号" &
          ",tb1.H01001 As tb1_H01001" & ",tb1.H09101 As tb1_H09101" & ",tb1.H21101 As tb1_H21101" & ",tb1.H09201 As tb1_H09201" & ",tb2.H11201 As tb2_H11201" & ",tb3.H17201 As tb3_H17201" & ",tb1.H09301 As tb1_H09301" & ",tb1.H09401 As tb1_H09401" & ",tb1.H21201 As tb1_H21201" & ",tb1.H09501 As tb1_H09501" & ",tb2.H11501 As tb2_H11501" & ",tb3.H17501 As tb3_H17501" & ",tb1.H09601 As tb1_H09601" & ",tb1.H09701 As tb1_H09701" & ",tb1.H21301 As tb1_H21301" & ",tb1.H09801 As tb1_H09801" & ",tb2.H11801 As tb2_H11801" & ",tb3.H17801 As tb3_H17801" & ",tb1.H09901 As tb1_H09901" & ",tb1.H10001 As tb1_H10001" & ",tb2.H13101 As tb2_H13101" & ",tb2.H22101 As tb2_H22101" & ",tb2.H13201 As tb2_H13201" & ",tb2.H15201 As tb2_H15201" & ",tb3.H19201 As tb3_H19201" & ",tb2.H13301 As tb2_H13301" & ",tb2.H13401 As tb2_H13401" & ",tb2.H22201 As tb2_H22201" & ",tb2.H13501 As tb2_H13501" & ",tb2.H15501 As tb2_H15501" & ",tb3.H19501 As tb3_H19501" & ",tb2.H13601 As tb2_H13601" & ",tb2.H13701 As tb2_H13701" & ",tb2.H22301 As tb2_H22301" & ",tb2.H13801 As tb2_H13801" & ",tb2.H15801 As tb2_H15801" & ",tb3.H19801 As tb3_H19801" & ",tb2.H13901 As tb2_H13901" & ",tb2.H14001 As tb2_H14001" &
          ",tb1.H01002 As tb1_H01002" & ",tb1.H09102 As tb1_H09102" & ",tb1.H21102 As tb1_H21102" & ",tb1.H09202 As tb1_H09202" & ",tb2.H11202 As tb2_H11202" & ",tb3.H17202 As tb3_H17202" & ",tb1.H09302 As tb1_H09302" & ",tb1.H09402 As tb1_H09402" & ",tb1.H21202 As tb1_H21202" & ",tb1.H09502 As tb1_H09502" & ",tb2.H11502 As tb2_H11502" & ",tb3.H17502 As tb3_H17502" & ",tb1.H09602 As tb1_H09602" & ",tb1.H09702 As tb1_H09702" & ",tb1.H21302 As tb1_H21302" & ",tb1.H09802 As tb1_H09802" & ",tb2.H11802 As tb2_H11802" & ",tb3.H17802 As tb3_H17802" & ",tb1.H09902 As tb1_H09902" & ",tb1.H10002 As tb1_H10002" & ",tb2.H13102 As tb2_H13102" & ",tb2.H22102 As tb2_H22102" & ",tb2.H13202 As tb2_H13202" & ",tb2.H15202 As tb2_H15202" & ",tb3.H19202 As tb3_H19202" & ",tb2.H13302 As tb2_H13302" & ",tb2.H13402 As tb2_H13402" & ",tb2.H22202 As tb2_H22202" & ",tb2.H13502 As tb2_H13502" & ",tb2.H15502 As tb2_H15502" & ",tb3.H19502 As tb3_H19502" & ",tb2.H13602 As tb2_H13602" & ",tb2.H13702 As tb2_H13702" & ",tb2.H22302 As tb2_H22302" & ",tb2.H13802 As tb2_H13802" & ",tb2.H15802 As tb2_H15802" & ",tb3.H19802 As tb3_H19802" & ",tb2.H13902 As tb2_H13902" & ",tb2.H14002 As tb2_H14002" &
          ",tb1.H01003 As tb1_H01003" & ",tb1.H09103 As tb1_H09103" & ",tb1.H21103 As tb1_H21103" & ",tb1.H09203 As tb1_H09203" & ",tb2.H11203 As tb2_H11203" & ",tb3.H17203 As tb3_H17203" & ",tb1.H09303 As tb1_H09303" & ",tb1.H09403 As tb1_H09403" & ",tb1.H21203 As tb1_H21203" & ",tb1.H09503 As tb1_H09503" & ",tb2.H11503 As tb2_H11503" & ",tb3.H17503 As tb3_H17503" & ",tb1.H09603 As tb1_H09603" & ",tb1.H09703 As tb1_H09703" & ",tb1.H21303 As tb1_H21303" & ",tb1.H09803 As tb1_H09803" & ",tb2.H11803 As tb2_H11803" & ",tb3.H17803 As tb3_H17803" & ",tb1.H09903 As tb1_H09903" & ",tb1.H10003 As tb1_H10003" & ",tb2.H13103 As tb2_H13103" & ",tb2.H22103 As tb2_H22103" & ",tb2.H13203 As tb2_H13203" & ",tb2.H15203 As tb2_H15203" & ",tb3.H19203 As tb3_H19203" & ",tb2.H13303 As tb2_H13303" & ",tb2.H13403 As tb2_H13403" & ",tb2.H22203 As tb2_H22203" & ",tb2.H13503 As tb2_H13503" & ",tb2.H15503 As tb2_H15503" & ",tb3.H19503 As tb3_H19503" & ",tb2.H13603 As tb2_H13603" & ",tb2.H13703 As tb2_H13703" & ",tb2.H22303 As tb2_H22303" & ",tb2.H13803 As tb2_H13803" & ",tb2.H15803 As tb2_H15803" & ",tb3.H19803 As tb3_H19803" & ",tb2.H13903 As tb2_H13903" & ",tb2.H14003 As tb2_H14003" &
          ",tb1.H01004 As tb1_H01004" & ",tb1.H09104 As tb1_H09104" & ",tb1.H21104 As tb1_H21104" & ",tb1.H09204 As tb1_H09204" & ",tb2.H11204 As tb2_H11204" & ",tb3.H17204 As tb3_H17204" & ",tb1.H09304 As tb1_H09304" & ",tb1.H09404 As tb1_H09404" & ",tb1.H21204 As tb1_H21204" & ",tb1.H09504 As tb1_H09504" & ",tb2.H11504 As tb2_H11504" & ",tb3.H17504 As tb3_H17504" & ",tb1.H09604 As tb1_H09604" & ",tb1.H09704 As tb1_H09704" & ",tb1.H21304 As tb1_H21304" & ",tb1.H09804 As tb1_H09804" & ",tb2.H11804 As tb2_H11804" & ",tb3.H17804 As tb3_H17804" & ",tb1.H09904 As tb1_H09904" & ",tb1.H10004 As tb1_H10004" & ",tb2.H13104 As tb2_H13104" & ",tb2.H22104 As tb2_H22104" & ",tb2.H13204 As tb2_H13204" & ",tb2.H15204 As tb2_H15204" & ",tb3.H19204 As tb3_H19204" & ",tb2.H13304 As tb2_H13304" & ",tb2.H13404 As tb2_H13404" & ",tb2.H22204 As tb2_H22204" & ",tb2.H13504 As tb2_H13504" & ",tb2.H15504 As tb2_H15504" & ",tb3.H19504 As tb3_H19504" & ",tb2.H13604 As tb2_H13604" & ",tb2.H13704 As tb2_H13704" & ",tb2.H22304 As tb2_H22304" & ",tb2.H13804 As tb2_H13804" & ",tb2.H15804 As tb2_H15804" & ",tb3.H19804 As tb3_H19804" & ",tb2.H13904 As tb2_H13904" & ",tb2.H14004 As tb2_H14004" &
          ",tb1.H091I As tb1_H091I" & ",tb1.H211I As tb1_H211I" & ",tb1.H092I As tb1_H092I" & ",tb2.H112I As tb2_H112I" & ",tb3.H172I As tb3_H172I" & ",tb1.H093I As tb1_H093I" & ",tb1.H094I As tb1_H094I" & ",tb1.H212I As tb1_H212I" & ",tb1.H095I As tb1_H095I" & ",tb2.H115I As tb2_H115I" & ",tb3.H175I As tb3_H175I" & ",tb1.H096I As tb1_H096I" & ",tb1.H097I As tb1_H097I" & ",tb1.H213I As tb1_H213I" & ",tb1.H098I As tb1_H098I" & ",tb2.H118I As tb2_H118I" & ",tb3.H178I As tb3_H178I" & ",tb1.H099I As tb1_H099I" & ",tb1.H100I As tb1_H100I" & ",tb2.H131I As tb2_H131I" & ",tb2.H221I As tb2_H221I" & ",tb2.H132I As tb2_H132I" & ",tb2.H152I As tb2_H152I" & ",tb3.H192I As tb3_H192I" & ",tb2.H133I As tb2_H133I" & ",tb2.H134I As tb2_H134I" & ",tb2.H222I As tb2_H222I" & ",tb2.H135I As tb2_H135I" & ",tb2.H155I As tb2_H155I" & ",tb3.H195I As tb3_H195I" & ",tb2.H136I As tb2_H136I" & ",tb2.H137I As tb2_H137I" & ",tb2.H223I As tb2_H223I" & ",tb2.H138I As tb2_H138I" & ",tb2.H158I As tb2_H158I" & ",tb3.H198I As tb3_H198I" & ",tb2.H139I As tb2_H139I" & ",tb2.H140I As tb2_H140I"

        ' tb1 is the driving table. The year, prefecture and insurer columns written to the CSV,
        ' and used for sorting and the name lookup, are read from tb1 only.
        strSQL = strSQL & " from 様式24HF04 As tb1 "
        ' These are inner joins. An insurer is written only if 様式24HF04, 様式24HF042 and 様式24HF043
        ' all have a row with the same year, prefecture and insurer number. A missing row in any
        ' one table drops the whole line, and duplicate key rows multiply the output lines.
        strSQL = strSQL & " inner join 様式24HF042 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The same three-part key as the tb2 join, so every output row combines exactly one
        ' matching row from each of the three tables.
        strSQL = strSQL & " inner join 様式24HF043 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' g選択 is written into the SQL as a literal, so only one OR branch can hold. With 0, only
        ' the insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept. With 1, every insurer whose 保険者マスタ row has SEL=1 is
        ' kept. Any other value matches no rows, which leaves a header-only file that Finally then
        ' deletes. The year is quoted, with single quotes doubled. The two numbers go through Val,
        ' so text that does not start with digits becomes 0, and "13ab" becomes 13. The SEL
        ' subquery is compared as a single value, so 保険者マスタ must hold at most one row per TCD and
        ' HCD pair.
        strSQL = strSQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' Year and prefecture are fixed by the filter, so rows come out in ascending insurer
        ' number.
        strSQL = strSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        bln = False

        ' Code page 932 is Shift-JIS. The writer is opened with append set to False, so an
        ' existing file at pPATH is overwritten. If the path cannot be opened, the exception
        ' leaves before the Try, so nothing is closed, deleted or counted.
        Dim msSjis1 As Encoding = Encoding.GetEncoding(932)
        ' Output is written in Shift-JIS, so the Japanese header names and the looked-up names are
        ' encoded as code page 932 bytes.
        wf = New StreamWriter(pPATH, False, msSjis1)
        bln = True
        ' Everything from the header to the last row sits inside this Try. Any failure along the
        ' way therefore reaches Catch and Finally, which close the writer and remove the file.
        Try

            ' Builds the header line. Every name is quoted, and each name after the first is
            ' preceded by a comma. The line has 198 fields: four key fields, four blocks of 39 and
            ' one block of 38. That count matches the 198 fields appended for each data row.
            OutLine = ""
            ' The first four header names pair in order with the first four fields of each row:
            ' the GetWareki2 year text, the two-digit prefecture number, the three-digit insurer
            ' number, and the name from 保険者マスタ.
            OutLine = OutLine & """" & "年度" & """"
            OutLine = OutLine & ",""" & "都道府県番号" & """"
            ' This column is filled from tb1_保険者番号, and the next one from HNM in 保険者マスタ.
            OutLine = OutLine & ",""" & "市町村番号" & """"
            OutLine = OutLine & ",""" & "市町村名" & """"

            ' The 39 names without a suffix pair in order with the row's first block. #090 pairs
            ' with the quoted text field tb1_H01001. Every later #xyz pairs with the column
            ' Hxyz01: for example, #091 with tb1_H09101, #112 with tb2_H11201 and #172 with
            ' tb3_H17201.
            OutLine = OutLine & ",""" & "#090" & """"
            OutLine = OutLine & ",""" & "#091" & """"
            OutLine = OutLine & ",""" & "#211" & """"
            OutLine = OutLine & ",""" & "#092" & """"
            OutLine = OutLine & ",""" & "#112" & """"
            OutLine = OutLine & ",""" & "#172" & """"
            OutLine = OutLine & ",""" & "#093" & """"
            OutLine = OutLine & ",""" & "#094" & """"
            OutLine = OutLine & ",""" & "#212" & """"
            OutLine = OutLine & ",""" & "#095" & """"
            OutLine = OutLine & ",""" & "#115" & """"
            OutLine = OutLine & ",""" & "#175" & """"
            OutLine = OutLine & ",""" & "#096" & """"
            OutLine = OutLine & ",""" & "#097" & """"
            OutLine = OutLine & ",""" & "#213" & """"
            OutLine = OutLine & ",""" & "#098" & """"
            OutLine = OutLine & ",""" & "#118" & """"
            OutLine = OutLine & ",""" & "#178" & """"
            OutLine = OutLine & ",""" & "#099" & """"
            OutLine = OutLine & ",""" & "#100" & """"
            OutLine = OutLine & ",""" & "#131" & """"
            OutLine = OutLine & ",""" & "#221" & """"
            OutLine = OutLine & ",""" & "#132" & """"
            OutLine = OutLine & ",""" & "#152" & """"
            OutLine = OutLine & ",""" & "#192" & """"
            OutLine = OutLine & ",""" & "#133" & """"
            OutLine = OutLine & ",""" & "#134" & """"
            OutLine = OutLine & ",""" & "#222" & """"
            OutLine = OutLine & ",""" & "#135" & """"
            OutLine = OutLine & ",""" & "#155" & """"
            OutLine = OutLine & ",""" & "#195" & """"
            OutLine = OutLine & ",""" & "#136" & """"
            OutLine = OutLine & ",""" & "#137" & """"
            OutLine = OutLine & ",""" & "#223" & """"
            OutLine = OutLine & ",""" & "#138" & """"
            OutLine = OutLine & ",""" & "#158" & """"
            OutLine = OutLine & ",""" & "#198" & """"
            OutLine = OutLine & ",""" & "#139" & """"
            OutLine = OutLine & ",""" & "#140" & """"

            ' The A block follows the same order and pairs with the 02 columns: #090A with
            ' tb1_H01002, #091A with tb1_H09102, and so on up to #140A with tb2_H14002.
            OutLine = OutLine & ",""" & "#090A" & """"
            OutLine = OutLine & ",""" & "#091A" & """"
            OutLine = OutLine & ",""" & "#211A" & """"
            OutLine = OutLine & ",""" & "#092A" & """"
            OutLine = OutLine & ",""" & "#112A" & """"
            OutLine = OutLine & ",""" & "#172A" & """"
            OutLine = OutLine & ",""" & "#093A" & """"
            OutLine = OutLine & ",""" & "#094A" & """"
            OutLine = OutLine & ",""" & "#212A" & """"
            OutLine = OutLine & ",""" & "#095A" & """"
            OutLine = OutLine & ",""" & "#115A" & """"
            OutLine = OutLine & ",""" & "#175A" & """"
            OutLine = OutLine & ",""" & "#096A" & """"
            OutLine = OutLine & ",""" & "#097A" & """"
            OutLine = OutLine & ",""" & "#213A" & """"
            OutLine = OutLine & ",""" & "#098A" & """"
            OutLine = OutLine & ",""" & "#118A" & """"
            OutLine = OutLine & ",""" & "#178A" & """"
            OutLine = OutLine & ",""" & "#099A" & """"
            OutLine = OutLine & ",""" & "#100A" & """"
            OutLine = OutLine & ",""" & "#131A" & """"
            OutLine = OutLine & ",""" & "#221A" & """"
            OutLine = OutLine & ",""" & "#132A" & """"
            OutLine = OutLine & ",""" & "#152A" & """"
            OutLine = OutLine & ",""" & "#192A" & """"
            OutLine = OutLine & ",""" & "#133A" & """"
            OutLine = OutLine & ",""" & "#134A" & """"
            OutLine = OutLine & ",""" & "#222A" & """"
            OutLine = OutLine & ",""" & "#135A" & """"
            OutLine = OutLine & ",""" & "#155A" & """"
            OutLine = OutLine & ",""" & "#195A" & """"
            OutLine = OutLine & ",""" & "#136A" & """"
            OutLine = OutLine & ",""" & "#137A" & """"
            OutLine = OutLine & ",""" & "#223A" & """"
            OutLine = OutLine & ",""" & "#138A" & """"
            OutLine = OutLine & ",""" & "#158A" & """"
            OutLine = OutLine & ",""" & "#198A" & """"
            OutLine = OutLine & ",""" & "#139A" & """"
            OutLine = OutLine & ",""" & "#140A" & """"

            ' The B block pairs with the 03 columns in the same order, for example #090B with
            ' tb1_H01003 and #211B with tb1_H21103.
            OutLine = OutLine & ",""" & "#090B" & """"
            OutLine = OutLine & ",""" & "#091B" & """"
            OutLine = OutLine & ",""" & "#211B" & """"
            OutLine = OutLine & ",""" & "#092B" & """"
            OutLine = OutLine & ",""" & "#112B" & """"
            OutLine = OutLine & ",""" & "#172B" & """"
            OutLine = OutLine & ",""" & "#093B" & """"
            OutLine = OutLine & ",""" & "#094B" & """"
            OutLine = OutLine & ",""" & "#212B" & """"
            OutLine = OutLine & ",""" & "#095B" & """"
            OutLine = OutLine & ",""" & "#115B" & """"
            OutLine = OutLine & ",""" & "#175B" & """"
            OutLine = OutLine & ",""" & "#096B" & """"
            OutLine = OutLine & ",""" & "#097B" & """"
            OutLine = OutLine & ",""" & "#213B" & """"
            OutLine = OutLine & ",""" & "#098B" & """"
            OutLine = OutLine & ",""" & "#118B" & """"
            OutLine = OutLine & ",""" & "#178B" & """"
            OutLine = OutLine & ",""" & "#099B" & """"
            OutLine = OutLine & ",""" & "#100B" & """"
            OutLine = OutLine & ",""" & "#131B" & """"
            OutLine = OutLine & ",""" & "#221B" & """"
            OutLine = OutLine & ",""" & "#132B" & """"
            OutLine = OutLine & ",""" & "#152B" & """"
            OutLine = OutLine & ",""" & "#192B" & """"
            OutLine = OutLine & ",""" & "#133B" & """"
            OutLine = OutLine & ",""" & "#134B" & """"
            OutLine = OutLine & ",""" & "#222B" & """"
            OutLine = OutLine & ",""" & "#135B" & """"
            OutLine = OutLine & ",""" & "#155B" & """"
            OutLine = OutLine & ",""" & "#195B" & """"
            OutLine = OutLine & ",""" & "#136B" & """"
            OutLine = OutLine & ",""" & "#137B" & """"
            OutLine = OutLine & ",""" & "#223B" & """"
            OutLine = OutLine & ",""" & "#138B" & """"
            OutLine = OutLine & ",""" & "#158B" & """"
            OutLine = OutLine & ",""" & "#198B" & """"
            OutLine = OutLine & ",""" & "#139B" & """"
            OutLine = OutLine & ",""" & "#140B" & """"

            ' The C block pairs with the 04 columns in the same order, for example #090C with
            ' tb1_H01004 and #198C with tb3_H19804.
            OutLine = OutLine & ",""" & "#090C" & """"
            OutLine = OutLine & ",""" & "#091C" & """"
            OutLine = OutLine & ",""" & "#211C" & """"
            OutLine = OutLine & ",""" & "#092C" & """"
            OutLine = OutLine & ",""" & "#112C" & """"
            OutLine = OutLine & ",""" & "#172C" & """"
            OutLine = OutLine & ",""" & "#093C" & """"
            OutLine = OutLine & ",""" & "#094C" & """"
            OutLine = OutLine & ",""" & "#212C" & """"
            OutLine = OutLine & ",""" & "#095C" & """"
            OutLine = OutLine & ",""" & "#115C" & """"
            OutLine = OutLine & ",""" & "#175C" & """"
            OutLine = OutLine & ",""" & "#096C" & """"
            OutLine = OutLine & ",""" & "#097C" & """"
            OutLine = OutLine & ",""" & "#213C" & """"
            OutLine = OutLine & ",""" & "#098C" & """"
            OutLine = OutLine & ",""" & "#118C" & """"
            OutLine = OutLine & ",""" & "#178C" & """"
            OutLine = OutLine & ",""" & "#099C" & """"
            OutLine = OutLine & ",""" & "#100C" & """"
            OutLine = OutLine & ",""" & "#131C" & """"
            OutLine = OutLine & ",""" & "#221C" & """"
            OutLine = OutLine & ",""" & "#132C" & """"
            OutLine = OutLine & ",""" & "#152C" & """"
            OutLine = OutLine & ",""" & "#192C" & """"
            OutLine = OutLine & ",""" & "#133C" & """"
            OutLine = OutLine & ",""" & "#134C" & """"
            OutLine = OutLine & ",""" & "#222C" & """"
            OutLine = OutLine & ",""" & "#135C" & """"
            OutLine = OutLine & ",""" & "#155C" & """"
            OutLine = OutLine & ",""" & "#195C" & """"
            OutLine = OutLine & ",""" & "#136C" & """"
            OutLine = OutLine & ",""" & "#137C" & """"
            OutLine = OutLine & ",""" & "#223C" & """"
            OutLine = OutLine & ",""" & "#138C" & """"
            OutLine = OutLine & ",""" & "#158C" & """"
            OutLine = OutLine & ",""" & "#198C" & """"
            OutLine = OutLine & ",""" & "#139C" & """"
            OutLine = OutLine & ",""" & "#140C" & """"

            OutLine = OutLine & ",""" & "#091I" & """"
            OutLine = OutLine & ",""" & "#211I" & """"
            OutLine = OutLine & ",""" & "#092I" & """"
            OutLine = OutLine & ",""" & "#112I" & """"
            OutLine = OutLine & ",""" & "#172I" & """"
            OutLine = OutLine & ",""" & "#093I" & """"
            OutLine = OutLine & ",""" & "#094I" & """"
            OutLine = OutLine & ",""" & "#212I" & """"
            OutLine = OutLine & ",""" & "#095I" & """"
            OutLine = OutLine & ",""" & "#115I" & """"
            OutLine = OutLine & ",""" & "#175I" & """"
            OutLine = OutLine & ",""" & "#096I" & """"
            OutLine = OutLine & ",""" & "#097I" & """"
            OutLine = OutLine & ",""" & "#213I" & """"
            OutLine = OutLine & ",""" & "#098I" & """"
            OutLine = OutLine & ",""" & "#118I" & """"
            OutLine = OutLine & ",""" & "#178I" & """"
            OutLine = OutLine & ",""" & "#099I" & """"
            OutLine = OutLine & ",""" & "#100I" & """"
            OutLine = OutLine & ",""" & "#131I" & """"
            OutLine = OutLine & ",""" & "#221I" & """"
            OutLine = OutLine & ",""" & "#132I" & """"
            OutLine = OutLine & ",""" & "#152I" & """"
            OutLine = OutLine & ",""" & "#192I" & """"
            OutLine = OutLine & ",""" & "#133I" & """"
            OutLine = OutLine & ",""" & "#134I" & """"
            OutLine = OutLine & ",""" & "#222I" & """"
            OutLine = OutLine & ",""" & "#135I" & """"
            OutLine = OutLine & ",""" & "#155I" & """"
            OutLine = OutLine & ",""" & "#195I" & """"
            OutLine = OutLine & ",""" & "#136I" & """"
            OutLine = OutLine & ",""" & "#137I" & """"
            OutLine = OutLine & ",""" & "#223I" & """"
            OutLine = OutLine & ",""" & "#138I" & """"
            OutLine = OutLine & ",""" & "#158I" & """"
            OutLine = OutLine & ",""" & "#198I" & """"
            OutLine = OutLine & ",""" & "#139I" & """"
            OutLine = OutLine & ",""" & "#140I" & """"

            ' The header is on disk before the query runs. Any failure from here on therefore
            ' leaves a file that Finally has to remove.
            wf.WriteLine(OutLine)

            ' OUTCNT and CHKCNT are class members, not locals. OUTCNT is reset here, after the
            ' header has been written, so it counts data rows only. CHKCNT is only ever added to
            ' in this method and is never reset here.
            OUTCNT = 0

            ' The reader is fed the fully built statement. All values are then read by the aliases
            ' given in the select list.
            datareader1 = DBC.ExecuteSql2(strSQL)

            ' With no rows, the loop is skipped and OUTCNT stays 0, which makes Finally delete the
            ' file.
            If datareader1.HasRows Then

                ' Each joined row the query returns becomes one output line, in insurer-number
                ' order.
                Do While datareader1.Read

                    ' The year column is converted to Date here. A value that cannot be converted
                    ' raises an exception, which goes to Catch and ends with the file being
                    ' deleted.
                    WK_NENDO = datareader1("tb1_年度")

                    ' Each row is built from scratch. Fields are added in exactly the order of the
                    ' header names, 198 of them.
                    OutLine = ""
                    ' The year is passed through GetWareki2 with the pattern "ggJJ年度" and written
                    ' quoted.
                    OutLine = OutLine & """" & GetWareki2(datareader1("tb1_年度"), "ggJJ年度") & """"
                    ' Val returns a Double, and "00" pads it to at least two digits. For example,
                    ' 1 gives "01", while a wider value such as 123 is kept whole. The field is
                    ' written without quotes.
                    OutLine = OutLine & "," & Val(datareader1("tb1_都道府県番号")).ToString("00")

                    ' This pads to at least three digits in the same way: 5 gives "005", while
                    ' 1234 stays "1234".
                    OutLine = OutLine & "," & Val(datareader1("tb1_保険者番号")).ToString("000")

                    ' This is one extra lookup per data row, keyed by this row's raw prefecture
                    ' and insurer numbers. The returned name is wrapped in double quotes exactly
                    ' as it comes back.
                    OutLine = OutLine & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & datareader1("tb1_都道府県番号") & " AND " & "HCD" & "=" & datareader1("tb1_保険者番号")) & """"

                    ' This text field is quoted only when it is neither DBNull nor empty;
                    ' otherwise the field is left blank, with no quotes. Length is resolved
                    ' late-bound, so the column has to come back as a string. The same rule is
                    ' repeated for H01002, H01003 and H01004.
                    OutLine = OutLine & "," & If(Not IsDBNull(datareader1("tb1_H01001")) AndAlso datareader1("tb1_H01001").Length > 0, """" & Replace(CStr(datareader1("tb1_H01001")), """", """""") & """", "")
                    ' Numeric fields are appended unquoted, in whatever form the late-bound &
                    ' operator renders the value.
                    OutLine = OutLine & "," & datareader1("tb1_H09101")
                    ' This and the next field come from tb1. Within each block the output mixes
                    ' columns from tb1, tb2 and tb3, so a field's position in the line, not its
                    ' table, decides which header it falls under.
                    OutLine = OutLine & "," & datareader1("tb1_H21101")
                    OutLine = OutLine & "," & datareader1("tb1_H09201")
                    ' This value comes from tb2 and the next from tb3. The same pattern repeats in
                    ' every block: the columns numbered 11x come from tb2 and those numbered 17x
                    ' from tb3.
                    OutLine = OutLine & "," & datareader1("tb2_H11201")
                    OutLine = OutLine & "," & datareader1("tb3_H17201")
                    OutLine = OutLine & "," & datareader1("tb1_H09301")
                    OutLine = OutLine & "," & datareader1("tb1_H09401")
                    OutLine = OutLine & "," & datareader1("tb1_H21201")
                    OutLine = OutLine & "," & datareader1("tb1_H09501")
                    OutLine = OutLine & "," & datareader1("tb2_H11501")
                    OutLine = OutLine & "," & datareader1("tb3_H17501")
                    OutLine = OutLine & "," & datareader1("tb1_H09601")
                    OutLine = OutLine & "," & datareader1("tb1_H09701")
                    OutLine = OutLine & "," & datareader1("tb1_H21301")
                    OutLine = OutLine & "," & datareader1("tb1_H09801")
                    OutLine = OutLine & "," & datareader1("tb2_H11801")
                    OutLine = OutLine & "," & datareader1("tb3_H17801")
                    OutLine = OutLine & "," & datareader1("tb1_H09901")
                    OutLine = OutLine & "," & datareader1("tb1_H10001")
                    ' The first 19 numeric fields of the block are done. The remaining 19, from
                    ' H131 to H140, come only from tb2 and tb3; tb1 contributes none of them.
                    OutLine = OutLine & "," & datareader1("tb2_H13101")
                    OutLine = OutLine & "," & datareader1("tb2_H22101")
                    OutLine = OutLine & "," & datareader1("tb2_H13201")
                    OutLine = OutLine & "," & datareader1("tb2_H15201")
                    ' Columns numbered 19x are the only tb3 values in this second half of the
                    ' block. They fall at the 24th, 30th and 36th numeric positions.
                    OutLine = OutLine & "," & datareader1("tb3_H19201")
                    OutLine = OutLine & "," & datareader1("tb2_H13301")
                    OutLine = OutLine & "," & datareader1("tb2_H13401")
                    OutLine = OutLine & "," & datareader1("tb2_H22201")
                    OutLine = OutLine & "," & datareader1("tb2_H13501")
                    OutLine = OutLine & "," & datareader1("tb2_H15501")
                    OutLine = OutLine & "," & datareader1("tb3_H19501")
                    OutLine = OutLine & "," & datareader1("tb2_H13601")
                    OutLine = OutLine & "," & datareader1("tb2_H13701")
                    OutLine = OutLine & "," & datareader1("tb2_H22301")
                    OutLine = OutLine & "," & datareader1("tb2_H13801")
                    OutLine = OutLine & "," & datareader1("tb2_H15801")
                    OutLine = OutLine & "," & datareader1("tb3_H19801")
                    OutLine = OutLine & "," & datareader1("tb2_H13901")
                    ' This ends the first block: one text field plus 38 numeric fields, matching
                    ' #090 to #140 in the header.
                    OutLine = OutLine & "," & datareader1("tb2_H14001")
                    ' The second block begins, with the same layout and rules as the first and the
                    ' suffix 02. It pairs with header names #090A to #140A.
                    OutLine = OutLine & "," & If(Not IsDBNull(datareader1("tb1_H01002")) AndAlso datareader1("tb1_H01002").Length > 0, """" & Replace(CStr(datareader1("tb1_H01002")), """", """""") & """", "")
                    OutLine = OutLine & "," & datareader1("tb1_H09102")
                    OutLine = OutLine & "," & datareader1("tb1_H21102")
                    OutLine = OutLine & "," & datareader1("tb1_H09202")
                    OutLine = OutLine & "," & datareader1("tb2_H11202")
                    OutLine = OutLine & "," & datareader1("tb3_H17202")
                    OutLine = OutLine & "," & datareader1("tb1_H09302")
                    OutLine = OutLine & "," & datareader1("tb1_H09402")
                    OutLine = OutLine & "," & datareader1("tb1_H21202")
                    OutLine = OutLine & "," & datareader1("tb1_H09502")
                    OutLine = OutLine & "," & datareader1("tb2_H11502")
                    OutLine = OutLine & "," & datareader1("tb3_H17502")
                    OutLine = OutLine & "," & datareader1("tb1_H09602")
                    OutLine = OutLine & "," & datareader1("tb1_H09702")
                    OutLine = OutLine & "," & datareader1("tb1_H21302")
                    OutLine = OutLine & "," & datareader1("tb1_H09802")
                    OutLine = OutLine & "," & datareader1("tb2_H11802")
                    OutLine = OutLine & "," & datareader1("tb3_H17802")
                    OutLine = OutLine & "," & datareader1("tb1_H09902")
                    OutLine = OutLine & "," & datareader1("tb1_H10002")
                    OutLine = OutLine & "," & datareader1("tb2_H13102")
                    OutLine = OutLine & "," & datareader1("tb2_H22102")
                    OutLine = OutLine & "," & datareader1("tb2_H13202")
                    OutLine = OutLine & "," & datareader1("tb2_H15202")
                    OutLine = OutLine & "," & datareader1("tb3_H19202")
                    OutLine = OutLine & "," & datareader1("tb2_H13302")
                    OutLine = OutLine & "," & datareader1("tb2_H13402")
                    OutLine = OutLine & "," & datareader1("tb2_H22202")
                    OutLine = OutLine & "," & datareader1("tb2_H13502")
                    OutLine = OutLine & "," & datareader1("tb2_H15502")
                    OutLine = OutLine & "," & datareader1("tb3_H19502")
                    OutLine = OutLine & "," & datareader1("tb2_H13602")
                    OutLine = OutLine & "," & datareader1("tb2_H13702")
                    OutLine = OutLine & "," & datareader1("tb2_H22302")
                    OutLine = OutLine & "," & datareader1("tb2_H13802")
                    OutLine = OutLine & "," & datareader1("tb2_H15802")
                    OutLine = OutLine & "," & datareader1("tb3_H19802")
                    OutLine = OutLine & "," & datareader1("tb2_H13902")
                    OutLine = OutLine & "," & datareader1("tb2_H14002")
                    ' The third block begins, with the same layout and the suffix 03. It pairs
                    ' with #090B to #140B.
                    OutLine = OutLine & "," & If(Not IsDBNull(datareader1("tb1_H01003")) AndAlso datareader1("tb1_H01003").Length > 0, """" & Replace(CStr(datareader1("tb1_H01003")), """", """""") & """", "")
                    OutLine = OutLine & "," & datareader1("tb1_H09103")
                    OutLine = OutLine & "," & datareader1("tb1_H21103")
                    OutLine = OutLine & "," & datareader1("tb1_H09203")
                    OutLine = OutLine & "," & datareader1("tb2_H11203")
                    OutLine = OutLine & "," & datareader1("tb3_H17203")
                    OutLine = OutLine & "," & datareader1("tb1_H09303")
                    OutLine = OutLine & "," & datareader1("tb1_H09403")
                    OutLine = OutLine & "," & datareader1("tb1_H21203")
                    OutLine = OutLine & "," & datareader1("tb1_H09503")
                    OutLine = OutLine & "," & datareader1("tb2_H11503")
                    OutLine = OutLine & "," & datareader1("tb3_H17503")
                    OutLine = OutLine & "," & datareader1("tb1_H09603")
                    OutLine = OutLine & "," & datareader1("tb1_H09703")
                    OutLine = OutLine & "," & datareader1("tb1_H21303")
                    OutLine = OutLine & "," & datareader1("tb1_H09803")
                    OutLine = OutLine & "," & datareader1("tb2_H11803")
                    OutLine = OutLine & "," & datareader1("tb3_H17803")
                    OutLine = OutLine & "," & datareader1("tb1_H09903")
                    OutLine = OutLine & "," & datareader1("tb1_H10003")
                    OutLine = OutLine & "," & datareader1("tb2_H13103")
                    OutLine = OutLine & "," & datareader1("tb2_H22103")
                    OutLine = OutLine & "," & datareader1("tb2_H13203")
                    OutLine = OutLine & "," & datareader1("tb2_H15203")
                    OutLine = OutLine & "," & datareader1("tb3_H19203")
                    OutLine = OutLine & "," & datareader1("tb2_H13303")
                    OutLine = OutLine & "," & datareader1("tb2_H13403")
                    OutLine = OutLine & "," & datareader1("tb2_H22203")
                    OutLine = OutLine & "," & datareader1("tb2_H13503")
                    OutLine = OutLine & "," & datareader1("tb2_H15503")
                    OutLine = OutLine & "," & datareader1("tb3_H19503")
                    OutLine = OutLine & "," & datareader1("tb2_H13603")
                    OutLine = OutLine & "," & datareader1("tb2_H13703")
                    OutLine = OutLine & "," & datareader1("tb2_H22303")
                    OutLine = OutLine & "," & datareader1("tb2_H13803")
                    OutLine = OutLine & "," & datareader1("tb2_H15803")
                    OutLine = OutLine & "," & datareader1("tb3_H19803")
                    OutLine = OutLine & "," & datareader1("tb2_H13903")
                    OutLine = OutLine & "," & datareader1("tb2_H14003")
                    ' The fourth block begins, with the same layout and the suffix 04. It pairs
                    ' with #090C to #140C.
                    OutLine = OutLine & "," & If(Not IsDBNull(datareader1("tb1_H01004")) AndAlso datareader1("tb1_H01004").Length > 0, """" & Replace(CStr(datareader1("tb1_H01004")), """", """""") & """", "")
                    OutLine = OutLine & "," & datareader1("tb1_H09104")
                    OutLine = OutLine & "," & datareader1("tb1_H21104")
                    OutLine = OutLine & "," & datareader1("tb1_H09204")
                    OutLine = OutLine & "," & datareader1("tb2_H11204")
                    OutLine = OutLine & "," & datareader1("tb3_H17204")
                    OutLine = OutLine & "," & datareader1("tb1_H09304")
                    OutLine = OutLine & "," & datareader1("tb1_H09404")
                    OutLine = OutLine & "," & datareader1("tb1_H21204")
                    OutLine = OutLine & "," & datareader1("tb1_H09504")
                    OutLine = OutLine & "," & datareader1("tb2_H11504")
                    OutLine = OutLine & "," & datareader1("tb3_H17504")
                    OutLine = OutLine & "," & datareader1("tb1_H09604")
                    OutLine = OutLine & "," & datareader1("tb1_H09704")
                    OutLine = OutLine & "," & datareader1("tb1_H21304")
                    OutLine = OutLine & "," & datareader1("tb1_H09804")
                    OutLine = OutLine & "," & datareader1("tb2_H11804")
                    OutLine = OutLine & "," & datareader1("tb3_H17804")
                    OutLine = OutLine & "," & datareader1("tb1_H09904")
                    OutLine = OutLine & "," & datareader1("tb1_H10004")
                    OutLine = OutLine & "," & datareader1("tb2_H13104")
                    OutLine = OutLine & "," & datareader1("tb2_H22104")
                    OutLine = OutLine & "," & datareader1("tb2_H13204")
                    OutLine = OutLine & "," & datareader1("tb2_H15204")
                    OutLine = OutLine & "," & datareader1("tb3_H19204")
                    OutLine = OutLine & "," & datareader1("tb2_H13304")
                    OutLine = OutLine & "," & datareader1("tb2_H13404")
                    OutLine = OutLine & "," & datareader1("tb2_H22204")
                    OutLine = OutLine & "," & datareader1("tb2_H13504")
                    OutLine = OutLine & "," & datareader1("tb2_H15504")
                    OutLine = OutLine & "," & datareader1("tb3_H19504")
                    OutLine = OutLine & "," & datareader1("tb2_H13604")
                    OutLine = OutLine & "," & datareader1("tb2_H13704")
                    OutLine = OutLine & "," & datareader1("tb2_H22304")
                    OutLine = OutLine & "," & datareader1("tb2_H13804")
                    OutLine = OutLine & "," & datareader1("tb2_H15804")
                    OutLine = OutLine & "," & datareader1("tb3_H19804")
                    OutLine = OutLine & "," & datareader1("tb2_H13904")
                    OutLine = OutLine & "," & datareader1("tb2_H14004")

                    OutLine = OutLine & "," & datareader1("tb1_H091I")
                    OutLine = OutLine & "," & datareader1("tb1_H211I")
                    OutLine = OutLine & "," & datareader1("tb1_H092I")
                    OutLine = OutLine & "," & datareader1("tb2_H112I")
                    OutLine = OutLine & "," & datareader1("tb3_H172I")
                    OutLine = OutLine & "," & datareader1("tb1_H093I")
                    OutLine = OutLine & "," & datareader1("tb1_H094I")
                    OutLine = OutLine & "," & datareader1("tb1_H212I")
                    OutLine = OutLine & "," & datareader1("tb1_H095I")
                    OutLine = OutLine & "," & datareader1("tb2_H115I")
                    OutLine = OutLine & "," & datareader1("tb3_H175I")
                    OutLine = OutLine & "," & datareader1("tb1_H096I")
                    OutLine = OutLine & "," & datareader1("tb1_H097I")
                    OutLine = OutLine & "," & datareader1("tb1_H213I")
                    OutLine = OutLine & "," & datareader1("tb1_H098I")
                    OutLine = OutLine & "," & datareader1("tb2_H118I")
                    OutLine = OutLine & "," & datareader1("tb3_H178I")
                    OutLine = OutLine & "," & datareader1("tb1_H099I")
                    OutLine = OutLine & "," & datareader1("tb1_H100I")
                    OutLine = OutLine & "," & datareader1("tb2_H131I")
                    OutLine = OutLine & "," & datareader1("tb2_H221I")
                    OutLine = OutLine & "," & datareader1("tb2_H132I")
                    OutLine = OutLine & "," & datareader1("tb2_H152I")
                    OutLine = OutLine & "," & datareader1("tb3_H192I")
                    OutLine = OutLine & "," & datareader1("tb2_H133I")
                    OutLine = OutLine & "," & datareader1("tb2_H134I")
                    OutLine = OutLine & "," & datareader1("tb2_H222I")
                    OutLine = OutLine & "," & datareader1("tb2_H135I")
                    OutLine = OutLine & "," & datareader1("tb2_H155I")
                    OutLine = OutLine & "," & datareader1("tb3_H195I")
                    OutLine = OutLine & "," & datareader1("tb2_H136I")
                    OutLine = OutLine & "," & datareader1("tb2_H137I")
                    OutLine = OutLine & "," & datareader1("tb2_H223I")
                    OutLine = OutLine & "," & datareader1("tb2_H138I")
                    OutLine = OutLine & "," & datareader1("tb2_H158I")
                    OutLine = OutLine & "," & datareader1("tb3_H198I")
                    OutLine = OutLine & "," & datareader1("tb2_H139I")
                    ' This is the last of the 198 fields. For example, a row with prefecture 1 and
                    ' insurer 5 starts with the quoted year text, then 01, 005, then the quoted
                    ' name from 保険者マスタ, and then these blocks follow.
                    OutLine = OutLine & "," & datareader1("tb2_H140I")

                    ' CNM_CUT is applied to each data row before it is written. The header line is
                    ' written without it, so the two are not processed alike.
                    wf.WriteLine(CNM_CUT(OutLine))
                    ' The count rises only after WriteLine has returned, so it matches the number
                    ' of rows handed to the writer.
                    OUTCNT = OUTCNT + 1
                Loop

            End If

            ' Closing here flushes every row to disk before Finally checks the count. bln is then
            ' cleared so Finally does not close the writer again.
            wf.Close()
            bln = False

        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException. OUTCNT is set to 0, so Finally still closes the writer and then
            ' deletes the file before the exception leaves.
            OUTCNT = 0
            ' Callers see a plain Exception, not the provider's own type. To catch, for example,
            ' an ODBC error by type, a caller has to inspect InnerException.
            Throw New Exception("基24F4CSV出力 " & ex.Message, ex)

        Finally

            ' bln is True only while the writer is open and has not been closed by the normal
            ' path, so an exception closes it here exactly once. This close must come before the
            ' File.Delete below, because the open writer holds the file.
            If bln = True Then

                ' This runs only on the exception path, because the normal path closes the writer
                ' itself and clears bln first.
                wf.Close()

            End If

            ' This runs on success and on error alike. OUTCNT counts data rows only, so a file
            ' holding just the header is removed and adds nothing to CHKCNT. If an exception comes
            ' after some rows were written, Catch has set OUTCNT to 0, so the partial file is
            ' removed too and nothing is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                ' When OUTCNT is 0, the file normally exists, because the header was written.
                ' Deleting it means a run that selects no insurer leaves no file behind at pPATH.
                File.Delete(pPATH)
            Else
                ' OUTCNT is added to the member total, so calls made one after another keep adding
                ' up. For example, two calls that write 3 rows and then 5 rows raise CHKCNT by 8.
                ' The And here is not short-circuit: when OUTCNT is 0 and the file is already
                ' missing, this Else branch runs and adds 0.
                CHKCNT += OUTCNT

            End If

            ' The reader is disposed on both the normal path and the error path, when it was opened.
            If datareader1 IsNot Nothing Then
                ' Runs after the file decision, so the reader is released whether the export wrote
                ' rows, wrote none, or failed.
                datareader1.Dispose()
            End If

        End Try

        ' The function returns True on every normal exit. Failure is reported only by the thrown
        ' exception, never by returning False.
        RTN = True

        ' Reached only when no exception escaped, so the value returned here is always True.
        Return RTN

    End Function
#End Region


End Class
