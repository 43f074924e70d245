Imports System.Web
Imports System.Web.HttpContext
Imports System.Security.Claims
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.Owin
Imports Microsoft.Owin.Infrastructure
Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc
Imports System.Text
Imports System.IO 'ファイル削除の為

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Writes a header and one row per matching insurer for year pﾈﾝﾄﾞ and prefecture
    ''' pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ to pPATH. With g選択 = 0 only insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is exported, and with g選択 =
    ''' 1 every insurer whose 保険者マスタ.SEL is 1 is exported. Any other g選択 value matches nothing, so
    ''' the file ends up deleted. The function returns True whenever it returns at all, and every
    ''' failure reaches the caller as an exception.
    ''' </summary>
    Public Function 基21F4続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' dr stays Nothing until the query has run, and the Finally block relies on that to decide
        ' whether there is a reader to dispose.
        Dim dr As OdbcDataReader = Nothing
        ' SQL_DATA is built by concatenation in a single pass and sent to the database as it
        ' stands. The leading spaces and commas inside each literal piece keep keywords and column
        ' names apart, as in " from" after the last column.
        Dim SQL_DATA As String = ""
        ' tmp first holds the header line. It is then cleared and rebuilt for each data row, so no
        ' text carries over from one row to the next.
        Dim tmp As String = ""
        ' DelFlg starts False and is set True only once the writer exists, so the Finally block
        ' never closes a writer that was never opened.
        Dim DelFlg As Boolean = False

        ' Every column gets an alias made of its table prefix and its own name, such as
        ' tb2_H11201. The reader below looks values up only by these aliases, so the order of this
        ' select list does not decide the order of the CSV columns.
        SQL_DATA = "select "
        ' The three key columns are read from tb1 only. The join conditions force tb2 and tb3 to
        ' hold the same values, so the copies in those tables are never selected.
        SQL_DATA = SQL_DATA & " tb1.年度 As tb1_年度"
        SQL_DATA = SQL_DATA & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL_DATA = SQL_DATA & ",tb1.保険者番号 As tb1_保険者番号"
        ' H01001 is the only column of the 01 group that the row loop quotes, and it is the first
        ' field of that group in the file.
        SQL_DATA = SQL_DATA & ",tb1.H01001 As tb1_H01001"
        ' In every group, the H010 and H091 to H100 stems come from tb1, the H112 to H158 stems
        ' from tb2, and the H172 to H198 stems from tb3. The tb3 columns sit at positions 5, 10,
        ' 15, 21, 26 and 31 of each 33-column group.
        SQL_DATA = SQL_DATA & ",tb1.H09101 As tb1_H09101"
        SQL_DATA = SQL_DATA & ",tb1.H09201 As tb1_H09201"
        ' tb2 and tb3 columns are interleaved with tb1 columns in this list to match the order in
        ' which the row loop appends them.
        SQL_DATA = SQL_DATA & ",tb2.H11201 As tb2_H11201"
        SQL_DATA = SQL_DATA & ",tb3.H17201 As tb3_H17201"
        SQL_DATA = SQL_DATA & ",tb1.H09301 As tb1_H09301"
        SQL_DATA = SQL_DATA & ",tb1.H09401 As tb1_H09401"
        SQL_DATA = SQL_DATA & ",tb1.H09501 As tb1_H09501"
        SQL_DATA = SQL_DATA & ",tb2.H11501 As tb2_H11501"
        SQL_DATA = SQL_DATA & ",tb3.H17501 As tb3_H17501"
        SQL_DATA = SQL_DATA & ",tb1.H09601 As tb1_H09601"
        SQL_DATA = SQL_DATA & ",tb1.H09701 As tb1_H09701"
        SQL_DATA = SQL_DATA & ",tb1.H09801 As tb1_H09801"
        SQL_DATA = SQL_DATA & ",tb2.H11801 As tb2_H11801"
        SQL_DATA = SQL_DATA & ",tb3.H17801 As tb3_H17801"
        SQL_DATA = SQL_DATA & ",tb1.H09901 As tb1_H09901"
        SQL_DATA = SQL_DATA & ",tb1.H10001 As tb1_H10001"
        SQL_DATA = SQL_DATA & ",tb2.H13101 As tb2_H13101"
        SQL_DATA = SQL_DATA & ",tb2.H13201 As tb2_H13201"
        SQL_DATA = SQL_DATA & ",tb2.H15201 As tb2_H15201"
        SQL_DATA = SQL_DATA & ",tb3.H19201 As tb3_H19201"
        SQL_DATA = SQL_DATA & ",tb2.H13301 As tb2_H13301"
        SQL_DATA = SQL_DATA & ",tb2.H13401 As tb2_H13401"
        SQL_DATA = SQL_DATA & ",tb2.H13501 As tb2_H13501"
        SQL_DATA = SQL_DATA & ",tb2.H15501 As tb2_H15501"
        SQL_DATA = SQL_DATA & ",tb3.H19501 As tb3_H19501"
        SQL_DATA = SQL_DATA & ",tb2.H13601 As tb2_H13601"
        SQL_DATA = SQL_DATA & ",tb2.H13701 As tb2_H13701"
        SQL_DATA = SQL_DATA & ",tb2.H13801 As tb2_H13801"
        SQL_DATA = SQL_DATA & ",tb2.H15801 As tb2_H15801"
        SQL_DATA = SQL_DATA & ",tb3.H19801 As tb3_H19801"
        SQL_DATA = SQL_DATA & ",tb2.H13901 As tb2_H13901"
        SQL_DATA = SQL_DATA & ",tb2.H14001 As tb2_H14001"
        ' The 02 group repeats the 01 pattern with the same 33 stems, each taken from the same
        ' table as before, starting with H01002.
        SQL_DATA = SQL_DATA & ",tb1.H01002 As tb1_H01002"
        SQL_DATA = SQL_DATA & ",tb1.H09102 As tb1_H09102"
        SQL_DATA = SQL_DATA & ",tb1.H09202 As tb1_H09202"
        SQL_DATA = SQL_DATA & ",tb2.H11202 As tb2_H11202"
        SQL_DATA = SQL_DATA & ",tb3.H17202 As tb3_H17202"
        SQL_DATA = SQL_DATA & ",tb1.H09302 As tb1_H09302"
        SQL_DATA = SQL_DATA & ",tb1.H09402 As tb1_H09402"
        SQL_DATA = SQL_DATA & ",tb1.H09502 As tb1_H09502"
        SQL_DATA = SQL_DATA & ",tb2.H11502 As tb2_H11502"
        SQL_DATA = SQL_DATA & ",tb3.H17502 As tb3_H17502"
        SQL_DATA = SQL_DATA & ",tb1.H09602 As tb1_H09602"
        SQL_DATA = SQL_DATA & ",tb1.H09702 As tb1_H09702"
        SQL_DATA = SQL_DATA & ",tb1.H09802 As tb1_H09802"
        SQL_DATA = SQL_DATA & ",tb2.H11802 As tb2_H11802"
        SQL_DATA = SQL_DATA & ",tb3.H17802 As tb3_H17802"
        SQL_DATA = SQL_DATA & ",tb1.H09902 As tb1_H09902"
        SQL_DATA = SQL_DATA & ",tb1.H10002 As tb1_H10002"
        SQL_DATA = SQL_DATA & ",tb2.H13102 As tb2_H13102"
        SQL_DATA = SQL_DATA & ",tb2.H13202 As tb2_H13202"
        SQL_DATA = SQL_DATA & ",tb2.H15202 As tb2_H15202"
        SQL_DATA = SQL_DATA & ",tb3.H19202 As tb3_H19202"
        SQL_DATA = SQL_DATA & ",tb2.H13302 As tb2_H13302"
        SQL_DATA = SQL_DATA & ",tb2.H13402 As tb2_H13402"
        SQL_DATA = SQL_DATA & ",tb2.H13502 As tb2_H13502"
        SQL_DATA = SQL_DATA & ",tb2.H15502 As tb2_H15502"
        SQL_DATA = SQL_DATA & ",tb3.H19502 As tb3_H19502"
        SQL_DATA = SQL_DATA & ",tb2.H13602 As tb2_H13602"
        SQL_DATA = SQL_DATA & ",tb2.H13702 As tb2_H13702"
        SQL_DATA = SQL_DATA & ",tb2.H13802 As tb2_H13802"
        SQL_DATA = SQL_DATA & ",tb2.H15802 As tb2_H15802"
        SQL_DATA = SQL_DATA & ",tb3.H19802 As tb3_H19802"
        SQL_DATA = SQL_DATA & ",tb2.H13902 As tb2_H13902"
        SQL_DATA = SQL_DATA & ",tb2.H14002 As tb2_H14002"
        ' The 03 group, again 33 columns, starting with H01003.
        SQL_DATA = SQL_DATA & ",tb1.H01003 As tb1_H01003"
        SQL_DATA = SQL_DATA & ",tb1.H09103 As tb1_H09103"
        SQL_DATA = SQL_DATA & ",tb1.H09203 As tb1_H09203"
        SQL_DATA = SQL_DATA & ",tb2.H11203 As tb2_H11203"
        SQL_DATA = SQL_DATA & ",tb3.H17203 As tb3_H17203"
        SQL_DATA = SQL_DATA & ",tb1.H09303 As tb1_H09303"
        SQL_DATA = SQL_DATA & ",tb1.H09403 As tb1_H09403"
        SQL_DATA = SQL_DATA & ",tb1.H09503 As tb1_H09503"
        SQL_DATA = SQL_DATA & ",tb2.H11503 As tb2_H11503"
        SQL_DATA = SQL_DATA & ",tb3.H17503 As tb3_H17503"
        SQL_DATA = SQL_DATA & ",tb1.H09603 As tb1_H09603"
        SQL_DATA = SQL_DATA & ",tb1.H09703 As tb1_H09703"
        SQL_DATA = SQL_DATA & ",tb1.H09803 As tb1_H09803"
        SQL_DATA = SQL_DATA & ",tb2.H11803 As tb2_H11803"
        SQL_DATA = SQL_DATA & ",tb3.H17803 As tb3_H17803"
        SQL_DATA = SQL_DATA & ",tb1.H09903 As tb1_H09903"
        SQL_DATA = SQL_DATA & ",tb1.H10003 As tb1_H10003"
        SQL_DATA = SQL_DATA & ",tb2.H13103 As tb2_H13103"
        SQL_DATA = SQL_DATA & ",tb2.H13203 As tb2_H13203"
        SQL_DATA = SQL_DATA & ",tb2.H15203 As tb2_H15203"
        SQL_DATA = SQL_DATA & ",tb3.H19203 As tb3_H19203"
        SQL_DATA = SQL_DATA & ",tb2.H13303 As tb2_H13303"
        SQL_DATA = SQL_DATA & ",tb2.H13403 As tb2_H13403"
        SQL_DATA = SQL_DATA & ",tb2.H13503 As tb2_H13503"
        SQL_DATA = SQL_DATA & ",tb2.H15503 As tb2_H15503"
        SQL_DATA = SQL_DATA & ",tb3.H19503 As tb3_H19503"
        SQL_DATA = SQL_DATA & ",tb2.H13603 As tb2_H13603"
        SQL_DATA = SQL_DATA & ",tb2.H13703 As tb2_H13703"
        SQL_DATA = SQL_DATA & ",tb2.H13803 As tb2_H13803"
        SQL_DATA = SQL_DATA & ",tb2.H15803 As tb2_H15803"
        SQL_DATA = SQL_DATA & ",tb3.H19803 As tb3_H19803"
        SQL_DATA = SQL_DATA & ",tb2.H13903 As tb2_H13903"
        SQL_DATA = SQL_DATA & ",tb2.H14003 As tb2_H14003"
        ' The 04 group, the last numbered group, starting with H01004.
        SQL_DATA = SQL_DATA & ",tb1.H01004 As tb1_H01004"
        SQL_DATA = SQL_DATA & ",tb1.H09104 As tb1_H09104"
        SQL_DATA = SQL_DATA & ",tb1.H09204 As tb1_H09204"
        SQL_DATA = SQL_DATA & ",tb2.H11204 As tb2_H11204"
        SQL_DATA = SQL_DATA & ",tb3.H17204 As tb3_H17204"
        SQL_DATA = SQL_DATA & ",tb1.H09304 As tb1_H09304"
        SQL_DATA = SQL_DATA & ",tb1.H09404 As tb1_H09404"
        SQL_DATA = SQL_DATA & ",tb1.H09504 As tb1_H09504"
        SQL_DATA = SQL_DATA & ",tb2.H11504 As tb2_H11504"
        SQL_DATA = SQL_DATA & ",tb3.H17504 As tb3_H17504"
        SQL_DATA = SQL_DATA & ",tb1.H09604 As tb1_H09604"
        SQL_DATA = SQL_DATA & ",tb1.H09704 As tb1_H09704"
        SQL_DATA = SQL_DATA & ",tb1.H09804 As tb1_H09804"
        SQL_DATA = SQL_DATA & ",tb2.H11804 As tb2_H11804"
        SQL_DATA = SQL_DATA & ",tb3.H17804 As tb3_H17804"
        SQL_DATA = SQL_DATA & ",tb1.H09904 As tb1_H09904"
        SQL_DATA = SQL_DATA & ",tb1.H10004 As tb1_H10004"
        SQL_DATA = SQL_DATA & ",tb2.H13104 As tb2_H13104"
        SQL_DATA = SQL_DATA & ",tb2.H13204 As tb2_H13204"
        SQL_DATA = SQL_DATA & ",tb2.H15204 As tb2_H15204"
        SQL_DATA = SQL_DATA & ",tb3.H19204 As tb3_H19204"
        SQL_DATA = SQL_DATA & ",tb2.H13304 As tb2_H13304"
        SQL_DATA = SQL_DATA & ",tb2.H13404 As tb2_H13404"
        SQL_DATA = SQL_DATA & ",tb2.H13504 As tb2_H13504"
        SQL_DATA = SQL_DATA & ",tb2.H15504 As tb2_H15504"
        SQL_DATA = SQL_DATA & ",tb3.H19504 As tb3_H19504"
        SQL_DATA = SQL_DATA & ",tb2.H13604 As tb2_H13604"
        SQL_DATA = SQL_DATA & ",tb2.H13704 As tb2_H13704"
        SQL_DATA = SQL_DATA & ",tb2.H13804 As tb2_H13804"
        SQL_DATA = SQL_DATA & ",tb2.H15804 As tb2_H15804"
        SQL_DATA = SQL_DATA & ",tb3.H19804 As tb3_H19804"
        SQL_DATA = SQL_DATA & ",tb2.H13904 As tb2_H13904"
        SQL_DATA = SQL_DATA & ",tb2.H14004 As tb2_H14004"
        SQL_DATA = SQL_DATA & ",tb1.H091I As tb1_H091I"
        SQL_DATA = SQL_DATA & ",tb1.H092I As tb1_H092I"
        SQL_DATA = SQL_DATA & ",tb2.H112I As tb2_H112I"
        SQL_DATA = SQL_DATA & ",tb3.H172I As tb3_H172I"
        SQL_DATA = SQL_DATA & ",tb1.H093I As tb1_H093I"
        SQL_DATA = SQL_DATA & ",tb1.H094I As tb1_H094I"
        SQL_DATA = SQL_DATA & ",tb1.H095I As tb1_H095I"
        SQL_DATA = SQL_DATA & ",tb2.H115I As tb2_H115I"
        SQL_DATA = SQL_DATA & ",tb3.H175I As tb3_H175I"
        SQL_DATA = SQL_DATA & ",tb1.H096I As tb1_H096I"
        SQL_DATA = SQL_DATA & ",tb1.H097I As tb1_H097I"
        SQL_DATA = SQL_DATA & ",tb1.H098I As tb1_H098I"
        SQL_DATA = SQL_DATA & ",tb2.H118I As tb2_H118I"
        SQL_DATA = SQL_DATA & ",tb3.H178I As tb3_H178I"
        SQL_DATA = SQL_DATA & ",tb1.H099I As tb1_H099I"
        SQL_DATA = SQL_DATA & ",tb1.H100I As tb1_H100I"
        SQL_DATA = SQL_DATA & ",tb2.H131I As tb2_H131I"
        SQL_DATA = SQL_DATA & ",tb2.H132I As tb2_H132I"
        SQL_DATA = SQL_DATA & ",tb2.H152I As tb2_H152I"
        SQL_DATA = SQL_DATA & ",tb3.H192I As tb3_H192I"
        SQL_DATA = SQL_DATA & ",tb2.H133I As tb2_H133I"
        SQL_DATA = SQL_DATA & ",tb2.H134I As tb2_H134I"
        SQL_DATA = SQL_DATA & ",tb2.H135I As tb2_H135I"
        SQL_DATA = SQL_DATA & ",tb2.H155I As tb2_H155I"
        SQL_DATA = SQL_DATA & ",tb3.H195I As tb3_H195I"
        SQL_DATA = SQL_DATA & ",tb2.H136I As tb2_H136I"
        SQL_DATA = SQL_DATA & ",tb2.H137I As tb2_H137I"
        SQL_DATA = SQL_DATA & ",tb2.H138I As tb2_H138I"
        SQL_DATA = SQL_DATA & ",tb2.H158I As tb2_H158I"
        SQL_DATA = SQL_DATA & ",tb3.H198I As tb3_H198I"
        SQL_DATA = SQL_DATA & ",tb2.H139I As tb2_H139I"
        SQL_DATA = SQL_DATA & ",tb2.H140I As tb2_H140I"
        ' These are inner joins, so an insurer is exported only when all three tables hold a row
        ' for the same year, prefecture and insurer number. If the row is absent from tb2 or tb3,
        ' that insurer is dropped without notice.
        SQL_DATA = SQL_DATA & " from 様式21HF4N As tb1 "
        ' Each join repeats all three keys. If one key were dropped, a tb1 row would pair with tb2
        ' rows from other years or prefectures, and each insurer would appear on several output
        ' rows.
        SQL_DATA = SQL_DATA & " inner join 様式21HF42N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined to tb1 on the same three keys, not to tb2. Each output row therefore holds
        ' one row from each table whenever those keys are unique in each table.
        SQL_DATA = SQL_DATA & " inner join 様式21HF43N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"
        ' The year goes in as a quoted literal with single quotes doubled. Prefecture and insurer
        ' numbers pass through Val, which reads only a leading number: "13" and "13x" both give
        ' 13, and "" gives 0. g選択 is pasted in as a constant, so with 1 the test reduces to (1=0
        ' and ...) or (1=1 and SEL=1), and the insurer number is ignored. An insurer with no
        ' 保険者マスタ row gets NULL from the subquery and is left out. The subquery must not return
        ' more than one row.
        SQL_DATA = SQL_DATA & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                              "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                              "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" &
                              "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' The WHERE clause fixes year and prefecture, so rows effectively come out in
        ' insurer-number order.
        SQL_DATA = SQL_DATA & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基21F4続CSV出力 = False
        ' Code page 932 is Shift-JIS. Characters it cannot encode are replaced rather than raising
        ' an error.
        Dim ENC As Encoding = Encoding.GetEncoding(932)
        ' The writer is opened before the Try. A failure to create the file therefore surfaces
        ' without the method-name prefix and skips the cleanup below. Passing False overwrites any
        ' existing file at pPATH.
        Dim CsvFile As New StreamWriter(pPATH, False, ENC)

        ' DelFlg stays True only while the writer is open, and only the successful Close below
        ' clears it. This lets the Finally block close the writer after an error, before it tries
        ' to delete the file.
        DelFlg = True
        ' Until OUTCNT is reset below, it still holds the count from the previous call. A failure
        ' while the header is being written still deletes the file, because DelFlg is already
        ' True.
        Try

            'ヘッダー出力

            tmp = ""
            ' Every header label is quoted. In the data rows only the year, the name and the H010
            ' fields are quoted.
            tmp = tmp & """" & "年度" & """"
            ' The four leading labels sit over the four leading fields of each data row: the
            ' formatted year, the padded prefecture, the padded insurer number and the looked-up
            ' name.
            tmp = tmp & "," & """" & "都道府県番号" & """"
            ' This column receives the insurer number, and the next one receives the name looked
            ' up for it.
            tmp = tmp & "," & """" & "市町村番号" & """"
            tmp = tmp & "," & """" & "市町村名" & """"
            ' #090 heads the H01001 field. Every other label in this run is the three-digit part
            ' of the column below it, so #091 heads tb1.H09101, #112 heads tb2.H11201 and #172
            ' heads tb3.H17201.
            tmp = tmp & "," & """" & "#090" & """"
            tmp = tmp & "," & """" & "#091" & """"
            tmp = tmp & "," & """" & "#092" & """"
            ' This label and #172 after it head the first tb2 and tb3 fields of the 01 group.
            tmp = tmp & "," & """" & "#112" & """"
            tmp = tmp & "," & """" & "#172" & """"
            tmp = tmp & "," & """" & "#093" & """"
            tmp = tmp & "," & """" & "#094" & """"
            tmp = tmp & "," & """" & "#095" & """"
            tmp = tmp & "," & """" & "#115" & """"
            tmp = tmp & "," & """" & "#175" & """"
            tmp = tmp & "," & """" & "#096" & """"
            tmp = tmp & "," & """" & "#097" & """"
            tmp = tmp & "," & """" & "#098" & """"
            tmp = tmp & "," & """" & "#118" & """"
            tmp = tmp & "," & """" & "#178" & """"
            tmp = tmp & "," & """" & "#099" & """"
            tmp = tmp & "," & """" & "#100" & """"
            tmp = tmp & "," & """" & "#131" & """"
            tmp = tmp & "," & """" & "#132" & """"
            tmp = tmp & "," & """" & "#152" & """"
            tmp = tmp & "," & """" & "#192" & """"
            tmp = tmp & "," & """" & "#133" & """"
            tmp = tmp & "," & """" & "#134" & """"
            tmp = tmp & "," & """" & "#135" & """"
            tmp = tmp & "," & """" & "#155" & """"
            tmp = tmp & "," & """" & "#195" & """"
            tmp = tmp & "," & """" & "#136" & """"
            tmp = tmp & "," & """" & "#137" & """"
            tmp = tmp & "," & """" & "#138" & """"
            tmp = tmp & "," & """" & "#158" & """"
            tmp = tmp & "," & """" & "#198" & """"
            tmp = tmp & "," & """" & "#139" & """"
            tmp = tmp & "," & """" & "#140" & """"
            ' Labels with the suffix A head the fields ending in 02, from H01002 under #090A to
            ' tb2.H14002 under #140A. Their order is the same as in the run above.
            tmp = tmp & "," & """" & "#090A" & """"
            tmp = tmp & "," & """" & "#091A" & """"
            tmp = tmp & "," & """" & "#092A" & """"
            tmp = tmp & "," & """" & "#112A" & """"
            tmp = tmp & "," & """" & "#172A" & """"
            tmp = tmp & "," & """" & "#093A" & """"
            tmp = tmp & "," & """" & "#094A" & """"
            tmp = tmp & "," & """" & "#095A" & """"
            tmp = tmp & "," & """" & "#115A" & """"
            tmp = tmp & "," & """" & "#175A" & """"
            tmp = tmp & "," & """" & "#096A" & """"
            tmp = tmp & "," & """" & "#097A" & """"
            tmp = tmp & "," & """" & "#098A" & """"
            tmp = tmp & "," & """" & "#118A" & """"
            tmp = tmp & "," & """" & "#178A" & """"
            tmp = tmp & "," & """" & "#099A" & """"
            tmp = tmp & "," & """" & "#100A" & """"
            tmp = tmp & "," & """" & "#131A" & """"
            tmp = tmp & "," & """" & "#132A" & """"
            tmp = tmp & "," & """" & "#152A" & """"
            tmp = tmp & "," & """" & "#192A" & """"
            tmp = tmp & "," & """" & "#133A" & """"
            tmp = tmp & "," & """" & "#134A" & """"
            tmp = tmp & "," & """" & "#135A" & """"
            tmp = tmp & "," & """" & "#155A" & """"
            tmp = tmp & "," & """" & "#195A" & """"
            tmp = tmp & "," & """" & "#136A" & """"
            tmp = tmp & "," & """" & "#137A" & """"
            tmp = tmp & "," & """" & "#138A" & """"
            tmp = tmp & "," & """" & "#158A" & """"
            tmp = tmp & "," & """" & "#198A" & """"
            tmp = tmp & "," & """" & "#139A" & """"
            tmp = tmp & "," & """" & "#140A" & """"
            ' Labels with the suffix B head the fields ending in 03, from H01003 under #090B to
            ' tb2.H14003 under #140B.
            tmp = tmp & "," & """" & "#090B" & """"
            tmp = tmp & "," & """" & "#091B" & """"
            tmp = tmp & "," & """" & "#092B" & """"
            tmp = tmp & "," & """" & "#112B" & """"
            tmp = tmp & "," & """" & "#172B" & """"
            tmp = tmp & "," & """" & "#093B" & """"
            tmp = tmp & "," & """" & "#094B" & """"
            tmp = tmp & "," & """" & "#095B" & """"
            tmp = tmp & "," & """" & "#115B" & """"
            tmp = tmp & "," & """" & "#175B" & """"
            tmp = tmp & "," & """" & "#096B" & """"
            tmp = tmp & "," & """" & "#097B" & """"
            tmp = tmp & "," & """" & "#098B" & """"
            tmp = tmp & "," & """" & "#118B" & """"
            tmp = tmp & "," & """" & "#178B" & """"
            tmp = tmp & "," & """" & "#099B" & """"
            tmp = tmp & "," & """" & "#100B" & """"
            tmp = tmp & "," & """" & "#131B" & """"
            tmp = tmp & "," & """" & "#132B" & """"
            tmp = tmp & "," & """" & "#152B" & """"
            tmp = tmp & "," & """" & "#192B" & """"
            tmp = tmp & "," & """" & "#133B" & """"
            tmp = tmp & "," & """" & "#134B" & """"
            tmp = tmp & "," & """" & "#135B" & """"
            tmp = tmp & "," & """" & "#155B" & """"
            tmp = tmp & "," & """" & "#195B" & """"
            tmp = tmp & "," & """" & "#136B" & """"
            tmp = tmp & "," & """" & "#137B" & """"
            tmp = tmp & "," & """" & "#138B" & """"
            tmp = tmp & "," & """" & "#158B" & """"
            tmp = tmp & "," & """" & "#198B" & """"
            tmp = tmp & "," & """" & "#139B" & """"
            tmp = tmp & "," & """" & "#140B" & """"
            ' Labels with the suffix C head the fields ending in 04, from H01004 under #090C to
            ' tb2.H14004 under #140C.
            tmp = tmp & "," & """" & "#090C" & """"
            tmp = tmp & "," & """" & "#091C" & """"
            tmp = tmp & "," & """" & "#092C" & """"
            tmp = tmp & "," & """" & "#112C" & """"
            tmp = tmp & "," & """" & "#172C" & """"
            tmp = tmp & "," & """" & "#093C" & """"
            tmp = tmp & "," & """" & "#094C" & """"
            tmp = tmp & "," & """" & "#095C" & """"
            tmp = tmp & "," & """" & "#115C" & """"
            tmp = tmp & "," & """" & "#175C" & """"
            tmp = tmp & "," & """" & "#096C" & """"
            tmp = tmp & "," & """" & "#097C" & """"
            tmp = tmp & "," & """" & "#098C" & """"
            tmp = tmp & "," & """" & "#118C" & """"
            tmp = tmp & "," & """" & "#178C" & """"
            tmp = tmp & "," & """" & "#099C" & """"
            tmp = tmp & "," & """" & "#100C" & """"
            tmp = tmp & "," & """" & "#131C" & """"
            tmp = tmp & "," & """" & "#132C" & """"
            tmp = tmp & "," & """" & "#152C" & """"
            tmp = tmp & "," & """" & "#192C" & """"
            tmp = tmp & "," & """" & "#133C" & """"
            tmp = tmp & "," & """" & "#134C" & """"
            tmp = tmp & "," & """" & "#135C" & """"
            tmp = tmp & "," & """" & "#155C" & """"
            tmp = tmp & "," & """" & "#195C" & """"
            tmp = tmp & "," & """" & "#136C" & """"
            tmp = tmp & "," & """" & "#137C" & """"
            tmp = tmp & "," & """" & "#138C" & """"
            tmp = tmp & "," & """" & "#158C" & """"
            tmp = tmp & "," & """" & "#198C" & """"
            tmp = tmp & "," & """" & "#139C" & """"
            tmp = tmp & "," & """" & "#140C" & """"
            tmp = tmp & "," & """" & "#091I" & """"
            tmp = tmp & "," & """" & "#092I" & """"
            tmp = tmp & "," & """" & "#112I" & """"
            tmp = tmp & "," & """" & "#172I" & """"
            tmp = tmp & "," & """" & "#093I" & """"
            tmp = tmp & "," & """" & "#094I" & """"
            tmp = tmp & "," & """" & "#095I" & """"
            tmp = tmp & "," & """" & "#115I" & """"
            tmp = tmp & "," & """" & "#175I" & """"
            tmp = tmp & "," & """" & "#096I" & """"
            tmp = tmp & "," & """" & "#097I" & """"
            tmp = tmp & "," & """" & "#098I" & """"
            tmp = tmp & "," & """" & "#118I" & """"
            tmp = tmp & "," & """" & "#178I" & """"
            tmp = tmp & "," & """" & "#099I" & """"
            tmp = tmp & "," & """" & "#100I" & """"
            tmp = tmp & "," & """" & "#131I" & """"
            tmp = tmp & "," & """" & "#132I" & """"
            tmp = tmp & "," & """" & "#152I" & """"
            tmp = tmp & "," & """" & "#192I" & """"
            tmp = tmp & "," & """" & "#133I" & """"
            tmp = tmp & "," & """" & "#134I" & """"
            tmp = tmp & "," & """" & "#135I" & """"
            tmp = tmp & "," & """" & "#155I" & """"
            tmp = tmp & "," & """" & "#195I" & """"
            tmp = tmp & "," & """" & "#136I" & """"
            tmp = tmp & "," & """" & "#137I" & """"
            tmp = tmp & "," & """" & "#138I" & """"
            tmp = tmp & "," & """" & "#158I" & """"
            tmp = tmp & "," & """" & "#198I" & """"
            tmp = tmp & "," & """" & "#139I" & """"
            ' #140I heads tb2.H140I, the last field appended to each data row, so header and rows
            ' both end at the same column.
            tmp = tmp & "," & """" & "#140I" & """"
            ' The header is written as built, without the CNM_CUT pass that each data row gets.
            CsvFile.WriteLine(tmp)

            ' OUTCNT is reset on every call and counts data rows only, never the header.
            OUTCNT = 0
            ' The SQL text goes to the database as built above. The reader returned here is the
            ' one disposed in the Finally block. Any exception thrown by this call is wrapped by
            ' the Catch, and the header-only file is then deleted.
            dr = DBC.ExecuteSql2(SQL_DATA)
            ' When nothing matches, only the header has been written and OUTCNT stays 0, so the
            ' Finally block deletes the file.
            If dr.HasRows Then
                ' Each Read moves to the next row and returns False after the last one. Rows
                ' therefore reach the file in the ORDER BY order, one CSV line per joined row.
                While dr.Read
                    Dim date_年度 As Date = CDate(dr("tb1_年度"))
                    tmp = ""
                    ' The raw year value and the pattern "ggJJ年度" go to GetWareki2. Its result is
                    ' wrapped in quotes with no doubling of any quote inside it, unlike the H010
                    ' fields.
                    tmp = tmp & """" & GetWareki2(dr("tb1_年度"), "ggJJ年度") & """"
                    ' These fields are zero-padded and unquoted: prefecture 1 becomes 01 and
                    ' insurer 23 becomes 023. A number wider than the pattern, such as 1234, is
                    ' written in full.
                    tmp = tmp & "," & Val(dr("tb1_都道府県番号")).ToString("00")
                    tmp = tmp & "," & Val(dr("tb1_保険者番号")).ToString("000")
                    ' The name is looked up once per row, with the raw prefecture and insurer
                    ' values in the condition. The result is always wrapped in quotes, whatever
                    ' the lookup returns.
                    tmp = tmp & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & dr("tb1_都道府県番号") & " AND " & "HCD" & "=" & dr("tb1_保険者番号")) & """"
                    ' A NULL or zero-length H010 value leaves an empty field with no quotes, and
                    ' any other value is wrapped in quotes. AndAlso keeps .Length from being
                    ' evaluated on DBNull. H01002 to H01004 follow the same rule.
                    tmp = tmp & "," & If(Not IsDBNull(dr("tb1_H01001")) AndAlso dr("tb1_H01001").Length > 0, """" & Replace(CStr(dr("tb1_H01001")), """", """""") & """", "")
                    ' The remaining fields are appended as returned and unquoted, in the same
                    ' order as the header labels.
                    tmp = tmp & "," & dr("tb1_H09101")
                    ' From here on, each field is fetched by its alias and preceded by a comma. An
                    ' alias spelled differently from the select list raises an exception on the
                    ' first row, and the Catch then wraps it.
                    tmp = tmp & "," & dr("tb1_H09201")
                    ' This is the first tb2 value in the row. It is fetched from the same joined
                    ' row as the tb1 values around it.
                    tmp = tmp & "," & dr("tb2_H11201")
                    ' This is the first tb3 value in the row, under header #172.
                    tmp = tmp & "," & dr("tb3_H17201")
                    tmp = tmp & "," & dr("tb1_H09301")
                    tmp = tmp & "," & dr("tb1_H09401")
                    tmp = tmp & "," & dr("tb1_H09501")
                    tmp = tmp & "," & dr("tb2_H11501")
                    tmp = tmp & "," & dr("tb3_H17501")
                    tmp = tmp & "," & dr("tb1_H09601")
                    tmp = tmp & "," & dr("tb1_H09701")
                    tmp = tmp & "," & dr("tb1_H09801")
                    tmp = tmp & "," & dr("tb2_H11801")
                    tmp = tmp & "," & dr("tb3_H17801")
                    tmp = tmp & "," & dr("tb1_H09901")
                    tmp = tmp & "," & dr("tb1_H10001")
                    tmp = tmp & "," & dr("tb2_H13101")
                    tmp = tmp & "," & dr("tb2_H13201")
                    tmp = tmp & "," & dr("tb2_H15201")
                    tmp = tmp & "," & dr("tb3_H19201")
                    tmp = tmp & "," & dr("tb2_H13301")
                    tmp = tmp & "," & dr("tb2_H13401")
                    tmp = tmp & "," & dr("tb2_H13501")
                    tmp = tmp & "," & dr("tb2_H15501")
                    tmp = tmp & "," & dr("tb3_H19501")
                    tmp = tmp & "," & dr("tb2_H13601")
                    tmp = tmp & "," & dr("tb2_H13701")
                    tmp = tmp & "," & dr("tb2_H13801")
                    tmp = tmp & "," & dr("tb2_H15801")
                    tmp = tmp & "," & dr("tb3_H19801")
                    tmp = tmp & "," & dr("tb2_H13901")
                    tmp = tmp & "," & dr("tb2_H14001")
                    ' The 02 group starts here, under header #090A, and repeats the 01 sequence
                    ' field for field.
                    tmp = tmp & "," & If(Not IsDBNull(dr("tb1_H01002")) AndAlso dr("tb1_H01002").Length > 0, """" & Replace(CStr(dr("tb1_H01002")), """", """""") & """", "")
                    tmp = tmp & "," & dr("tb1_H09102")
                    tmp = tmp & "," & dr("tb1_H09202")
                    tmp = tmp & "," & dr("tb2_H11202")
                    tmp = tmp & "," & dr("tb3_H17202")
                    tmp = tmp & "," & dr("tb1_H09302")
                    tmp = tmp & "," & dr("tb1_H09402")
                    tmp = tmp & "," & dr("tb1_H09502")
                    tmp = tmp & "," & dr("tb2_H11502")
                    tmp = tmp & "," & dr("tb3_H17502")
                    tmp = tmp & "," & dr("tb1_H09602")
                    tmp = tmp & "," & dr("tb1_H09702")
                    tmp = tmp & "," & dr("tb1_H09802")
                    tmp = tmp & "," & dr("tb2_H11802")
                    tmp = tmp & "," & dr("tb3_H17802")
                    tmp = tmp & "," & dr("tb1_H09902")
                    tmp = tmp & "," & dr("tb1_H10002")
                    tmp = tmp & "," & dr("tb2_H13102")
                    tmp = tmp & "," & dr("tb2_H13202")
                    tmp = tmp & "," & dr("tb2_H15202")
                    tmp = tmp & "," & dr("tb3_H19202")
                    tmp = tmp & "," & dr("tb2_H13302")
                    tmp = tmp & "," & dr("tb2_H13402")
                    tmp = tmp & "," & dr("tb2_H13502")
                    tmp = tmp & "," & dr("tb2_H15502")
                    tmp = tmp & "," & dr("tb3_H19502")
                    tmp = tmp & "," & dr("tb2_H13602")
                    tmp = tmp & "," & dr("tb2_H13702")
                    tmp = tmp & "," & dr("tb2_H13802")
                    tmp = tmp & "," & dr("tb2_H15802")
                    tmp = tmp & "," & dr("tb3_H19802")
                    tmp = tmp & "," & dr("tb2_H13902")
                    tmp = tmp & "," & dr("tb2_H14002")
                    ' The 03 group starts here, under header #090B.
                    tmp = tmp & "," & If(Not IsDBNull(dr("tb1_H01003")) AndAlso dr("tb1_H01003").Length > 0, """" & Replace(CStr(dr("tb1_H01003")), """", """""") & """", "")
                    tmp = tmp & "," & dr("tb1_H09103")
                    tmp = tmp & "," & dr("tb1_H09203")
                    tmp = tmp & "," & dr("tb2_H11203")
                    tmp = tmp & "," & dr("tb3_H17203")
                    tmp = tmp & "," & dr("tb1_H09303")
                    tmp = tmp & "," & dr("tb1_H09403")
                    tmp = tmp & "," & dr("tb1_H09503")
                    tmp = tmp & "," & dr("tb2_H11503")
                    tmp = tmp & "," & dr("tb3_H17503")
                    tmp = tmp & "," & dr("tb1_H09603")
                    tmp = tmp & "," & dr("tb1_H09703")
                    tmp = tmp & "," & dr("tb1_H09803")
                    tmp = tmp & "," & dr("tb2_H11803")
                    tmp = tmp & "," & dr("tb3_H17803")
                    tmp = tmp & "," & dr("tb1_H09903")
                    tmp = tmp & "," & dr("tb1_H10003")
                    tmp = tmp & "," & dr("tb2_H13103")
                    tmp = tmp & "," & dr("tb2_H13203")
                    tmp = tmp & "," & dr("tb2_H15203")
                    tmp = tmp & "," & dr("tb3_H19203")
                    tmp = tmp & "," & dr("tb2_H13303")
                    tmp = tmp & "," & dr("tb2_H13403")
                    tmp = tmp & "," & dr("tb2_H13503")
                    tmp = tmp & "," & dr("tb2_H15503")
                    tmp = tmp & "," & dr("tb3_H19503")
                    tmp = tmp & "," & dr("tb2_H13603")
                    tmp = tmp & "," & dr("tb2_H13703")
                    tmp = tmp & "," & dr("tb2_H13803")
                    tmp = tmp & "," & dr("tb2_H15803")
                    tmp = tmp & "," & dr("tb3_H19803")
                    tmp = tmp & "," & dr("tb2_H13903")
                    tmp = tmp & "," & dr("tb2_H14003")
                    ' The 04 group starts here, under header #090C. It is the last group that has
                    ' a quoted H010 field.
                    tmp = tmp & "," & If(Not IsDBNull(dr("tb1_H01004")) AndAlso dr("tb1_H01004").Length > 0, """" & Replace(CStr(dr("tb1_H01004")), """", """""") & """", "")
                    tmp = tmp & "," & dr("tb1_H09104")
                    tmp = tmp & "," & dr("tb1_H09204")
                    tmp = tmp & "," & dr("tb2_H11204")
                    tmp = tmp & "," & dr("tb3_H17204")
                    tmp = tmp & "," & dr("tb1_H09304")
                    tmp = tmp & "," & dr("tb1_H09404")
                    tmp = tmp & "," & dr("tb1_H09504")
                    tmp = tmp & "," & dr("tb2_H11504")
                    tmp = tmp & "," & dr("tb3_H17504")
                    tmp = tmp & "," & dr("tb1_H09604")
                    tmp = tmp & "," & dr("tb1_H09704")
                    tmp = tmp & "," & dr("tb1_H09804")
                    tmp = tmp & "," & dr("tb2_H11804")
                    tmp = tmp & "," & dr("tb3_H17804")
                    tmp = tmp & "," & dr("tb1_H09904")
                    tmp = tmp & "," & dr("tb1_H10004")
                    tmp = tmp & "," & dr("tb2_H13104")
                    tmp = tmp & "," & dr("tb2_H13204")
                    tmp = tmp & "," & dr("tb2_H15204")
                    tmp = tmp & "," & dr("tb3_H19204")
                    tmp = tmp & "," & dr("tb2_H13304")
                    tmp = tmp & "," & dr("tb2_H13404")
                    tmp = tmp & "," & dr("tb2_H13504")
                    tmp = tmp & "," & dr("tb2_H15504")
                    tmp = tmp & "," & dr("tb3_H19504")
                    tmp = tmp & "," & dr("tb2_H13604")
                    tmp = tmp & "," & dr("tb2_H13704")
                    tmp = tmp & "," & dr("tb2_H13804")
                    tmp = tmp & "," & dr("tb2_H15804")
                    tmp = tmp & "," & dr("tb3_H19804")
                    tmp = tmp & "," & dr("tb2_H13904")
                    tmp = tmp & "," & dr("tb2_H14004")
                    tmp = tmp & "," & dr("tb1_H091I")
                    tmp = tmp & "," & dr("tb1_H092I")
                    tmp = tmp & "," & dr("tb2_H112I")
                    tmp = tmp & "," & dr("tb3_H172I")
                    tmp = tmp & "," & dr("tb1_H093I")
                    tmp = tmp & "," & dr("tb1_H094I")
                    tmp = tmp & "," & dr("tb1_H095I")
                    tmp = tmp & "," & dr("tb2_H115I")
                    tmp = tmp & "," & dr("tb3_H175I")
                    tmp = tmp & "," & dr("tb1_H096I")
                    tmp = tmp & "," & dr("tb1_H097I")
                    tmp = tmp & "," & dr("tb1_H098I")
                    tmp = tmp & "," & dr("tb2_H118I")
                    tmp = tmp & "," & dr("tb3_H178I")
                    tmp = tmp & "," & dr("tb1_H099I")
                    tmp = tmp & "," & dr("tb1_H100I")
                    tmp = tmp & "," & dr("tb2_H131I")
                    tmp = tmp & "," & dr("tb2_H132I")
                    tmp = tmp & "," & dr("tb2_H152I")
                    tmp = tmp & "," & dr("tb3_H192I")
                    tmp = tmp & "," & dr("tb2_H133I")
                    tmp = tmp & "," & dr("tb2_H134I")
                    tmp = tmp & "," & dr("tb2_H135I")
                    tmp = tmp & "," & dr("tb2_H155I")
                    tmp = tmp & "," & dr("tb3_H195I")
                    tmp = tmp & "," & dr("tb2_H136I")
                    tmp = tmp & "," & dr("tb2_H137I")
                    tmp = tmp & "," & dr("tb2_H138I")
                    tmp = tmp & "," & dr("tb2_H158I")
                    tmp = tmp & "," & dr("tb3_H198I")
                    tmp = tmp & "," & dr("tb2_H139I")
                    tmp = tmp & "," & dr("tb2_H140I")
                    ' CNM_CUT receives the whole assembled row, quotes and commas included, and
                    ' only its return value is written to the file.
                    CsvFile.WriteLine(CNM_CUT(tmp))

                    ' The count rises only after WriteLine returns, so a row whose write throws is
                    ' not counted. The file is still deleted in that case, because DelFlg is True.
                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' Closing here flushes the file. Clearing DelFlg afterwards keeps the Finally block
            ' from closing the writer a second time.
            CsvFile.Close()
            DelFlg = False

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception stays
            ' reachable as InnerException.
            Throw New Exception("基21F4続CSV出力 " & ex.Message, ex)
        Finally
            ' The writer must be closed before the delete below, because the open stream still
            ' holds the file.
            If DelFlg = True Then
                ' Only the error path arrives here with DelFlg True. If this Close throws, the
                ' delete, the CHKCNT update and the reader disposal below are all skipped, and the
                ' new exception replaces the wrapped one.
                CsvFile.Close()
            End If
            ' A run that wrote no data rows, or that failed part way, leaves no file behind. This
            ' check also runs on the error path.
            If (OUTCNT = 0 Or DelFlg = True) And System.IO.File.Exists(pPATH) Then
                ' Or and And evaluate all their operands. With 5 rows written and no error, OUTCNT
                ' is 5 and DelFlg is False, so the file is kept and CHKCNT grows by 5. After a
                ' failure at row 3, DelFlg is True and the file is deleted. If the file is already
                ' missing, the Else branch runs even then and adds 3. If Delete throws, that
                ' exception reaches the caller and dr is not disposed.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset here, so it totals the rows of every export whose file was
                ' kept.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' dr is still Nothing when the failure happened before the query ran.
            If dr IsNot Nothing Then
                ' Disposing the reader here covers the success path and every failure that happens
                ' after the query has returned a reader.
                dr.Dispose()
            End If

        End Try

        ' The earlier False assignment never reaches the caller, so any normal return is True.
        Return True

    End Function

End Class
