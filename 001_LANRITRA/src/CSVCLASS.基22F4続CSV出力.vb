' Writes a CSV file of one year's rows, for one prefecture and either one insurer or every insurer
' flagged in 保険者マスタ, from three tables joined on 年度, 都道府県番号 and 保険者番号. The method builds a single
' SQL string, writes a fixed 168-column header, then streams the joined rows through an
' OdbcDataReader and appends one line per row in the same column order. It relies on state kept
' outside the method: DBC runs the query, and OUTCNT and CHKCNT count rows. A file that ends with
' no data rows is deleted. Failures are rethrown with the method name in front of the message.
Imports System.Data.Odbc
Imports System.Text

Partial Public Class CSVCLASS
    ''' <summary>
    ''' pPATH is the output file, which is overwritten. pﾈﾝﾄﾞ is matched as text against 年度, and the
    ''' two number parameters are matched numerically. g選択 picks one insurer (0) or all insurers
    ''' whose SEL flag is 1 (1). The method returns True only when it finishes; every failure inside
    ''' the Try reaches the caller as an exception, not as a False result.
    ''' </summary>
    Public Function 基22F4続CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim ODR As OdbcDataReader = Nothing
        Dim SQ1 As String = ""
        Dim OUT_DATA As String = ""
        ' ERRSW is True while the writer may still be open and is set to False only after the
        ' normal Close, so Finally closes the writer once on either path.
        Dim ERRSW As Boolean = False
        ' Each column gets a unique alias made of its table prefix and its name. The key columns
        ' exist in all three tables, so the aliases prevent ambiguity. Values are read back by
        ' alias, so the order of this select list does not decide the CSV column order; the
        ' OUT_DATA sequence inside the read loop does.
        SQ1 = "select "
        SQ1 &= " tb1.年度 As tb1_年度"
        SQ1 &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQ1 &= ",tb1.保険者番号 As tb1_保険者番号"
        SQ1 &= ",tb1.H01001 As tb1_H01001"
        SQ1 &= ",tb1.H09101 As tb1_H09101"
        SQ1 &= ",tb1.H09201 As tb1_H09201"
        SQ1 &= ",tb2.H11201 As tb2_H11201"
        SQ1 &= ",tb3.H17201 As tb3_H17201"
        SQ1 &= ",tb1.H09301 As tb1_H09301"
        SQ1 &= ",tb1.H09401 As tb1_H09401"
        SQ1 &= ",tb1.H09501 As tb1_H09501"
        SQ1 &= ",tb2.H11501 As tb2_H11501"
        SQ1 &= ",tb3.H17501 As tb3_H17501"
        SQ1 &= ",tb1.H09601 As tb1_H09601"
        SQ1 &= ",tb1.H09701 As tb1_H09701"
        SQ1 &= ",tb1.H09801 As tb1_H09801"
        SQ1 &= ",tb2.H11801 As tb2_H11801"
        SQ1 &= ",tb3.H17801 As tb3_H17801"
        SQ1 &= ",tb1.H09901 As tb1_H09901"
        SQ1 &= ",tb1.H10001 As tb1_H10001"
        SQ1 &= ",tb2.H13101 As tb2_H13101"
        SQ1 &= ",tb2.H13201 As tb2_H13201"
        SQ1 &= ",tb2.H15201 As tb2_H15201"
        SQ1 &= ",tb3.H19201 As tb3_H19201"
        SQ1 &= ",tb2.H13301 As tb2_H13301"
        SQ1 &= ",tb2.H13401 As tb2_H13401"
        SQ1 &= ",tb2.H13501 As tb2_H13501"
        SQ1 &= ",tb2.H15501 As tb2_H15501"
        SQ1 &= ",tb3.H19501 As tb3_H19501"
        SQ1 &= ",tb2.H13601 As tb2_H13601"
        SQ1 &= ",tb2.H13701 As tb2_H13701"
        SQ1 &= ",tb2.H13801 As tb2_H13801"
        SQ1 &= ",tb2.H15801 As tb2_H15801"
        SQ1 &= ",tb3.H19801 As tb3_H19801"
        SQ1 &= ",tb2.H13901 As tb2_H13901"
        SQ1 &= ",tb2.H14001 As tb2_H14001"
        SQ1 &= ",tb1.H01002 As tb1_H01002"
        SQ1 &= ",tb1.H09102 As tb1_H09102"
        SQ1 &= ",tb1.H09202 As tb1_H09202"
        SQ1 &= ",tb2.H11202 As tb2_H11202"
        SQ1 &= ",tb3.H17202 As tb3_H17202"
        SQ1 &= ",tb1.H09302 As tb1_H09302"
        SQ1 &= ",tb1.H09402 As tb1_H09402"
        SQ1 &= ",tb1.H09502 As tb1_H09502"
        SQ1 &= ",tb2.H11502 As tb2_H11502"
        SQ1 &= ",tb3.H17502 As tb3_H17502"
        SQ1 &= ",tb1.H09602 As tb1_H09602"
        SQ1 &= ",tb1.H09702 As tb1_H09702"
        SQ1 &= ",tb1.H09802 As tb1_H09802"
        SQ1 &= ",tb2.H11802 As tb2_H11802"
        SQ1 &= ",tb3.H17802 As tb3_H17802"
        SQ1 &= ",tb1.H09902 As tb1_H09902"
        SQ1 &= ",tb1.H10002 As tb1_H10002"
        SQ1 &= ",tb2.H13102 As tb2_H13102"
        SQ1 &= ",tb2.H13202 As tb2_H13202"
        SQ1 &= ",tb2.H15202 As tb2_H15202"
        SQ1 &= ",tb3.H19202 As tb3_H19202"
        SQ1 &= ",tb2.H13302 As tb2_H13302"
        SQ1 &= ",tb2.H13402 As tb2_H13402"
        SQ1 &= ",tb2.H13502 As tb2_H13502"
        SQ1 &= ",tb2.H15502 As tb2_H15502"
        SQ1 &= ",tb3.H19502 As tb3_H19502"
        SQ1 &= ",tb2.H13602 As tb2_H13602"
        SQ1 &= ",tb2.H13702 As tb2_H13702"
        SQ1 &= ",tb2.H13802 As tb2_H13802"
        SQ1 &= ",tb2.H15802 As tb2_H15802"
        SQ1 &= ",tb3.H19802 As tb3_H19802"
        SQ1 &= ",tb2.H13902 As tb2_H13902"
        SQ1 &= ",tb2.H14002 As tb2_H14002"
        SQ1 &= ",tb1.H01003 As tb1_H01003"
        SQ1 &= ",tb1.H09103 As tb1_H09103"
        SQ1 &= ",tb1.H09203 As tb1_H09203"
        SQ1 &= ",tb2.H11203 As tb2_H11203"
        SQ1 &= ",tb3.H17203 As tb3_H17203"
        SQ1 &= ",tb1.H09303 As tb1_H09303"
        SQ1 &= ",tb1.H09403 As tb1_H09403"
        SQ1 &= ",tb1.H09503 As tb1_H09503"
        SQ1 &= ",tb2.H11503 As tb2_H11503"
        SQ1 &= ",tb3.H17503 As tb3_H17503"
        SQ1 &= ",tb1.H09603 As tb1_H09603"
        SQ1 &= ",tb1.H09703 As tb1_H09703"
        SQ1 &= ",tb1.H09803 As tb1_H09803"
        SQ1 &= ",tb2.H11803 As tb2_H11803"
        SQ1 &= ",tb3.H17803 As tb3_H17803"
        SQ1 &= ",tb1.H09903 As tb1_H09903"
        SQ1 &= ",tb1.H10003 As tb1_H10003"
        SQ1 &= ",tb2.H13103 As tb2_H13103"
        SQ1 &= ",tb2.H13203 As tb2_H13203"
        SQ1 &= ",tb2.H15203 As tb2_H15203"
        SQ1 &= ",tb3.H19203 As tb3_H19203"
        SQ1 &= ",tb2.H13303 As tb2_H13303"
        SQ1 &= ",tb2.H13403 As tb2_H13403"
        SQ1 &= ",tb2.H13503 As tb2_H13503"
        SQ1 &= ",tb2.H15503 As tb2_H15503"
        SQ1 &= ",tb3.H19503 As tb3_H19503"
        SQ1 &= ",tb2.H13603 As tb2_H13603"
        SQ1 &= ",tb2.H13703 As tb2_H13703"
        SQ1 &= ",tb2.H13803 As tb2_H13803"
        SQ1 &= ",tb2.H15803 As tb2_H15803"
        SQ1 &= ",tb3.H19803 As tb3_H19803"
        SQ1 &= ",tb2.H13903 As tb2_H13903"
        SQ1 &= ",tb2.H14003 As tb2_H14003"
        SQ1 &= ",tb1.H01004 As tb1_H01004"
        SQ1 &= ",tb1.H09104 As tb1_H09104"
        SQ1 &= ",tb1.H09204 As tb1_H09204"
        SQ1 &= ",tb2.H11204 As tb2_H11204"
        SQ1 &= ",tb3.H17204 As tb3_H17204"
        SQ1 &= ",tb1.H09304 As tb1_H09304"
        SQ1 &= ",tb1.H09404 As tb1_H09404"
        SQ1 &= ",tb1.H09504 As tb1_H09504"
        SQ1 &= ",tb2.H11504 As tb2_H11504"
        SQ1 &= ",tb3.H17504 As tb3_H17504"
        SQ1 &= ",tb1.H09604 As tb1_H09604"
        SQ1 &= ",tb1.H09704 As tb1_H09704"
        SQ1 &= ",tb1.H09804 As tb1_H09804"
        SQ1 &= ",tb2.H11804 As tb2_H11804"
        SQ1 &= ",tb3.H17804 As tb3_H17804"
        SQ1 &= ",tb1.H09904 As tb1_H09904"
        SQ1 &= ",tb1.H10004 As tb1_H10004"
        SQ1 &= ",tb2.H13104 As tb2_H13104"
        SQ1 &= ",tb2.H13204 As tb2_H13204"
        SQ1 &= ",tb2.H15204 As tb2_H15204"
        SQ1 &= ",tb3.H19204 As tb3_H19204"
        SQ1 &= ",tb2.H13304 As tb2_H13304"
        SQ1 &= ",tb2.H13404 As tb2_H13404"
        SQ1 &= ",tb2.H13504 As tb2_H13504"
        SQ1 &= ",tb2.H15504 As tb2_H15504"
        SQ1 &= ",tb3.H19504 As tb3_H19504"
        SQ1 &= ",tb2.H13604 As tb2_H13604"
        SQ1 &= ",tb2.H13704 As tb2_H13704"
        SQ1 &= ",tb2.H13804 As tb2_H13804"
        SQ1 &= ",tb2.H15804 As tb2_H15804"
        SQ1 &= ",tb3.H19804 As tb3_H19804"
        SQ1 &= ",tb2.H13904 As tb2_H13904"
        SQ1 &= ",tb2.H14004 As tb2_H14004"
        SQ1 &= ",tb1.H091I As tb1_H091I"
        SQ1 &= ",tb1.H092I As tb1_H092I"
        SQ1 &= ",tb2.H112I As tb2_H112I"
        SQ1 &= ",tb3.H172I As tb3_H172I"
        SQ1 &= ",tb1.H093I As tb1_H093I"
        SQ1 &= ",tb1.H094I As tb1_H094I"
        SQ1 &= ",tb1.H095I As tb1_H095I"
        SQ1 &= ",tb2.H115I As tb2_H115I"
        SQ1 &= ",tb3.H175I As tb3_H175I"
        SQ1 &= ",tb1.H096I As tb1_H096I"
        SQ1 &= ",tb1.H097I As tb1_H097I"
        SQ1 &= ",tb1.H098I As tb1_H098I"
        SQ1 &= ",tb2.H118I As tb2_H118I"
        SQ1 &= ",tb3.H178I As tb3_H178I"
        SQ1 &= ",tb1.H099I As tb1_H099I"
        SQ1 &= ",tb1.H100I As tb1_H100I"
        SQ1 &= ",tb2.H131I As tb2_H131I"
        SQ1 &= ",tb2.H132I As tb2_H132I"
        SQ1 &= ",tb2.H152I As tb2_H152I"
        SQ1 &= ",tb3.H192I As tb3_H192I"
        SQ1 &= ",tb2.H133I As tb2_H133I"
        SQ1 &= ",tb2.H134I As tb2_H134I"
        SQ1 &= ",tb2.H135I As tb2_H135I"
        SQ1 &= ",tb2.H155I As tb2_H155I"
        SQ1 &= ",tb3.H195I As tb3_H195I"
        SQ1 &= ",tb2.H136I As tb2_H136I"
        SQ1 &= ",tb2.H137I As tb2_H137I"
        SQ1 &= ",tb2.H138I As tb2_H138I"
        SQ1 &= ",tb2.H158I As tb2_H158I"
        SQ1 &= ",tb3.H198I As tb3_H198I"
        SQ1 &= ",tb2.H139I As tb2_H139I"
        SQ1 &= ",tb2.H140I As tb2_H140I"
        ' Both joins are inner joins on all three key columns, so a key appears only if 様式22HF4N,
        ' 様式22HF42N and 様式22HF43N all hold a row for it; a key present in just one or two tables
        ' is silently left out of the CSV.
        SQ1 &= " from 様式22HF4N As tb1 "
        SQ1 &= " inner join 様式22HF42N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        SQ1 &= " inner join 様式22HF43N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"
        ' 年度 is compared as quoted text, with each single quote doubled so the value cannot end
        ' the literal early; for example O'X becomes 'O''X'.
        SQ1 &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the text into a number and stops at the first character it cannot read: "13"
        ' gives 13, "1a" gives 1, and an empty string gives 0. That 0 then matches only rows whose
        ' key is 0.
        SQ1 &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        ' g選択 is pasted in as a number literal, so SQL sees a constant test. With 0 and insurer
        ' "12" the clause reads ((0=0 and tb1.保険者番号=12) or (0=1 and …)), which reduces to the
        ' single-insurer filter. Any value other than 0 or 1 makes both branches false and yields
        ' no rows.
        SQ1 &= "   and   ((" & g選択 & "=0"
        SQ1 &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        ' With g選択 = 1, a row is kept when the 保険者マスタ entry whose TCD and HCD equal the row's
        ' prefecture and insurer has SEL = 1. In this branch the insurer parameter is still
        ' concatenated into the string but has no effect on the result.
        SQ1 &= "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号"
        SQ1 &= "   and   HCD=tb1.保険者番号)=1)) "
        ' Sorting on the three keys fixes the line order of the file, so two runs over the same
        ' data produce identical output.
        SQ1 &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基22F4続CSV出力 = False
        ' Code page 932 is Shift_JIS, so the header text and any Japanese values are written in
        ' that encoding rather than UTF-8.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is opened before the Try with append set to False, so an existing file is
        ' replaced. If the path cannot be opened, the exception escapes unwrapped, the Finally
        ' block never runs, and OUTCNT and CHKCNT are not touched.
        Dim writer As New System.IO.StreamWriter(pPATH, False, enc)
        Dim BUF As String

        ' From here on the writer counts as open, and Finally must close it unless the normal path
        ' has already done so.
        ERRSW = True
        Try
            ' The header line holds 4 key columns, four blocks of 33 numbered columns (no suffix,
            ' then A, B and C) and one block of 32 with suffix I, for 168 fields. The data line
            ' built in the loop must keep exactly this count and order.
            BUF = ""
            ' All header names are enclosed in double quotes. They contain no quotes of their own,
            ' so no doubling is needed.
            BUF &= Chr(34) & "年度" & Chr(34)
            BUF &= "," & Chr(34) & "都道府県番号" & Chr(34)
            BUF &= "," & Chr(34) & "市町村番号" & Chr(34)
            BUF &= "," & Chr(34) & "市町村名" & Chr(34)
            ' The unsuffixed block pairs with the select columns ending in 01, position by
            ' position. #090 takes H01001, and each later header takes the column whose three
            ' digits after H match it, for example #112 and tb2_H11201, or #172 and tb3_H17201.
            BUF &= "," & Chr(34) & "#090" & Chr(34)
            BUF &= "," & Chr(34) & "#091" & Chr(34)
            BUF &= "," & Chr(34) & "#092" & Chr(34)
            BUF &= "," & Chr(34) & "#112" & Chr(34)
            BUF &= "," & Chr(34) & "#172" & Chr(34)
            BUF &= "," & Chr(34) & "#093" & Chr(34)
            BUF &= "," & Chr(34) & "#094" & Chr(34)
            BUF &= "," & Chr(34) & "#095" & Chr(34)
            BUF &= "," & Chr(34) & "#115" & Chr(34)
            BUF &= "," & Chr(34) & "#175" & Chr(34)
            BUF &= "," & Chr(34) & "#096" & Chr(34)
            BUF &= "," & Chr(34) & "#097" & Chr(34)
            BUF &= "," & Chr(34) & "#098" & Chr(34)
            BUF &= "," & Chr(34) & "#118" & Chr(34)
            BUF &= "," & Chr(34) & "#178" & Chr(34)
            BUF &= "," & Chr(34) & "#099" & Chr(34)
            BUF &= "," & Chr(34) & "#100" & Chr(34)
            BUF &= "," & Chr(34) & "#131" & Chr(34)
            BUF &= "," & Chr(34) & "#132" & Chr(34)
            BUF &= "," & Chr(34) & "#152" & Chr(34)
            BUF &= "," & Chr(34) & "#192" & Chr(34)
            BUF &= "," & Chr(34) & "#133" & Chr(34)
            BUF &= "," & Chr(34) & "#134" & Chr(34)
            BUF &= "," & Chr(34) & "#135" & Chr(34)
            BUF &= "," & Chr(34) & "#155" & Chr(34)
            BUF &= "," & Chr(34) & "#195" & Chr(34)
            BUF &= "," & Chr(34) & "#136" & Chr(34)
            BUF &= "," & Chr(34) & "#137" & Chr(34)
            BUF &= "," & Chr(34) & "#138" & Chr(34)
            BUF &= "," & Chr(34) & "#158" & Chr(34)
            BUF &= "," & Chr(34) & "#198" & Chr(34)
            BUF &= "," & Chr(34) & "#139" & Chr(34)
            BUF &= "," & Chr(34) & "#140" & Chr(34)
            ' The A block repeats the same 33 positions for the columns ending in 02; for example
            ' #112A pairs with tb2_H11202.
            BUF &= "," & Chr(34) & "#090A" & Chr(34)
            BUF &= "," & Chr(34) & "#091A" & Chr(34)
            BUF &= "," & Chr(34) & "#092A" & Chr(34)
            BUF &= "," & Chr(34) & "#112A" & Chr(34)
            BUF &= "," & Chr(34) & "#172A" & Chr(34)
            BUF &= "," & Chr(34) & "#093A" & Chr(34)
            BUF &= "," & Chr(34) & "#094A" & Chr(34)
            BUF &= "," & Chr(34) & "#095A" & Chr(34)
            BUF &= "," & Chr(34) & "#115A" & Chr(34)
            BUF &= "," & Chr(34) & "#175A" & Chr(34)
            BUF &= "," & Chr(34) & "#096A" & Chr(34)
            BUF &= "," & Chr(34) & "#097A" & Chr(34)
            BUF &= "," & Chr(34) & "#098A" & Chr(34)
            BUF &= "," & Chr(34) & "#118A" & Chr(34)
            BUF &= "," & Chr(34) & "#178A" & Chr(34)
            BUF &= "," & Chr(34) & "#099A" & Chr(34)
            BUF &= "," & Chr(34) & "#100A" & Chr(34)
            BUF &= "," & Chr(34) & "#131A" & Chr(34)
            BUF &= "," & Chr(34) & "#132A" & Chr(34)
            BUF &= "," & Chr(34) & "#152A" & Chr(34)
            BUF &= "," & Chr(34) & "#192A" & Chr(34)
            BUF &= "," & Chr(34) & "#133A" & Chr(34)
            BUF &= "," & Chr(34) & "#134A" & Chr(34)
            BUF &= "," & Chr(34) & "#135A" & Chr(34)
            BUF &= "," & Chr(34) & "#155A" & Chr(34)
            BUF &= "," & Chr(34) & "#195A" & Chr(34)
            BUF &= "," & Chr(34) & "#136A" & Chr(34)
            BUF &= "," & Chr(34) & "#137A" & Chr(34)
            BUF &= "," & Chr(34) & "#138A" & Chr(34)
            BUF &= "," & Chr(34) & "#158A" & Chr(34)
            BUF &= "," & Chr(34) & "#198A" & Chr(34)
            BUF &= "," & Chr(34) & "#139A" & Chr(34)
            BUF &= "," & Chr(34) & "#140A" & Chr(34)
            ' The B block pairs with the columns ending in 03, in the same order.
            BUF &= "," & Chr(34) & "#090B" & Chr(34)
            BUF &= "," & Chr(34) & "#091B" & Chr(34)
            BUF &= "," & Chr(34) & "#092B" & Chr(34)
            BUF &= "," & Chr(34) & "#112B" & Chr(34)
            BUF &= "," & Chr(34) & "#172B" & Chr(34)
            BUF &= "," & Chr(34) & "#093B" & Chr(34)
            BUF &= "," & Chr(34) & "#094B" & Chr(34)
            BUF &= "," & Chr(34) & "#095B" & Chr(34)
            BUF &= "," & Chr(34) & "#115B" & Chr(34)
            BUF &= "," & Chr(34) & "#175B" & Chr(34)
            BUF &= "," & Chr(34) & "#096B" & Chr(34)
            BUF &= "," & Chr(34) & "#097B" & Chr(34)
            BUF &= "," & Chr(34) & "#098B" & Chr(34)
            BUF &= "," & Chr(34) & "#118B" & Chr(34)
            BUF &= "," & Chr(34) & "#178B" & Chr(34)
            BUF &= "," & Chr(34) & "#099B" & Chr(34)
            BUF &= "," & Chr(34) & "#100B" & Chr(34)
            BUF &= "," & Chr(34) & "#131B" & Chr(34)
            BUF &= "," & Chr(34) & "#132B" & Chr(34)
            BUF &= "," & Chr(34) & "#152B" & Chr(34)
            BUF &= "," & Chr(34) & "#192B" & Chr(34)
            BUF &= "," & Chr(34) & "#133B" & Chr(34)
            BUF &= "," & Chr(34) & "#134B" & Chr(34)
            BUF &= "," & Chr(34) & "#135B" & Chr(34)
            BUF &= "," & Chr(34) & "#155B" & Chr(34)
            BUF &= "," & Chr(34) & "#195B" & Chr(34)
            BUF &= "," & Chr(34) & "#136B" & Chr(34)
            BUF &= "," & Chr(34) & "#137B" & Chr(34)
            BUF &= "," & Chr(34) & "#138B" & Chr(34)
            BUF &= "," & Chr(34) & "#158B" & Chr(34)
            BUF &= "," & Chr(34) & "#198B" & Chr(34)
            BUF &= "," & Chr(34) & "#139B" & Chr(34)
            BUF &= "," & Chr(34) & "#140B" & Chr(34)
            ' The C block pairs with the columns ending in 04, in the same order.
            BUF &= "," & Chr(34) & "#090C" & Chr(34)
            BUF &= "," & Chr(34) & "#091C" & Chr(34)
            BUF &= "," & Chr(34) & "#092C" & Chr(34)
            BUF &= "," & Chr(34) & "#112C" & Chr(34)
            BUF &= "," & Chr(34) & "#172C" & Chr(34)
            BUF &= "," & Chr(34) & "#093C" & Chr(34)
            BUF &= "," & Chr(34) & "#094C" & Chr(34)
            BUF &= "," & Chr(34) & "#095C" & Chr(34)
            BUF &= "," & Chr(34) & "#115C" & Chr(34)
            BUF &= "," & Chr(34) & "#175C" & Chr(34)
            BUF &= "," & Chr(34) & "#096C" & Chr(34)
            BUF &= "," & Chr(34) & "#097C" & Chr(34)
            BUF &= "," & Chr(34) & "#098C" & Chr(34)
            BUF &= "," & Chr(34) & "#118C" & Chr(34)
            BUF &= "," & Chr(34) & "#178C" & Chr(34)
            BUF &= "," & Chr(34) & "#099C" & Chr(34)
            BUF &= "," & Chr(34) & "#100C" & Chr(34)
            BUF &= "," & Chr(34) & "#131C" & Chr(34)
            BUF &= "," & Chr(34) & "#132C" & Chr(34)
            BUF &= "," & Chr(34) & "#152C" & Chr(34)
            BUF &= "," & Chr(34) & "#192C" & Chr(34)
            BUF &= "," & Chr(34) & "#133C" & Chr(34)
            BUF &= "," & Chr(34) & "#134C" & Chr(34)
            BUF &= "," & Chr(34) & "#135C" & Chr(34)
            BUF &= "," & Chr(34) & "#155C" & Chr(34)
            BUF &= "," & Chr(34) & "#195C" & Chr(34)
            BUF &= "," & Chr(34) & "#136C" & Chr(34)
            BUF &= "," & Chr(34) & "#137C" & Chr(34)
            BUF &= "," & Chr(34) & "#138C" & Chr(34)
            BUF &= "," & Chr(34) & "#158C" & Chr(34)
            BUF &= "," & Chr(34) & "#198C" & Chr(34)
            BUF &= "," & Chr(34) & "#139C" & Chr(34)
            BUF &= "," & Chr(34) & "#140C" & Chr(34)
            BUF &= "," & Chr(34) & "#091I" & Chr(34)
            BUF &= "," & Chr(34) & "#092I" & Chr(34)
            BUF &= "," & Chr(34) & "#112I" & Chr(34)
            BUF &= "," & Chr(34) & "#172I" & Chr(34)
            BUF &= "," & Chr(34) & "#093I" & Chr(34)
            BUF &= "," & Chr(34) & "#094I" & Chr(34)
            BUF &= "," & Chr(34) & "#095I" & Chr(34)
            BUF &= "," & Chr(34) & "#115I" & Chr(34)
            BUF &= "," & Chr(34) & "#175I" & Chr(34)
            BUF &= "," & Chr(34) & "#096I" & Chr(34)
            BUF &= "," & Chr(34) & "#097I" & Chr(34)
            BUF &= "," & Chr(34) & "#098I" & Chr(34)
            BUF &= "," & Chr(34) & "#118I" & Chr(34)
            BUF &= "," & Chr(34) & "#178I" & Chr(34)
            BUF &= "," & Chr(34) & "#099I" & Chr(34)
            BUF &= "," & Chr(34) & "#100I" & Chr(34)
            BUF &= "," & Chr(34) & "#131I" & Chr(34)
            BUF &= "," & Chr(34) & "#132I" & Chr(34)
            BUF &= "," & Chr(34) & "#152I" & Chr(34)
            BUF &= "," & Chr(34) & "#192I" & Chr(34)
            BUF &= "," & Chr(34) & "#133I" & Chr(34)
            BUF &= "," & Chr(34) & "#134I" & Chr(34)
            BUF &= "," & Chr(34) & "#135I" & Chr(34)
            BUF &= "," & Chr(34) & "#155I" & Chr(34)
            BUF &= "," & Chr(34) & "#195I" & Chr(34)
            BUF &= "," & Chr(34) & "#136I" & Chr(34)
            BUF &= "," & Chr(34) & "#137I" & Chr(34)
            BUF &= "," & Chr(34) & "#138I" & Chr(34)
            BUF &= "," & Chr(34) & "#158I" & Chr(34)
            BUF &= "," & Chr(34) & "#198I" & Chr(34)
            BUF &= "," & Chr(34) & "#139I" & Chr(34)
            BUF &= "," & Chr(34) & "#140I" & Chr(34)
            ' The header is written before the query runs, so it sits in the file even when no
            ' rows follow. The Finally block is what removes such a header-only file.
            writer.WriteLine(BUF)
            ' OUTCNT counts data lines written by this call. It is reset here so the Finally test
            ' can tell whether this export produced anything.
            OUTCNT = 0

            ' The reader is stored in ODR so Finally can dispose it. If ExecuteSql2 throws, ODR is
            ' still Nothing and the dispose step is skipped.
            ODR = DBC.ExecuteSql2(SQ1)
            ' An empty result skips the loop, leaves OUTCNT at 0, and so leads to deletion of the
            ' header-only file.
            If ODR.HasRows Then
                While ODR.Read
                    Dim wkDate As Date = ODR.Item("tb1_年度")
                    ' The line is rebuilt from empty for each row, so no field carries over from
                    ' the previous record.
                    OUT_DATA = ""
                    ' 年度 is passed through GetWareki2 with the format "ggJJ年度", and the result is
                    ' written as a quoted field.
                    OUT_DATA &= Chr(34) & GetWareki2(ODR.Item("tb1_年度"), "ggJJ年度") & Chr(34)
                    ' The prefecture key is padded to at least two digits, so 7 is written as 07.
                    ' Val returns a Double, and a wider value such as 123 is written in full, not
                    ' cut short.
                    OUT_DATA &= "," & Val(ODR.Item("tb1_都道府県番号")).ToString("00")
                    ' The insurer key is padded to three digits, so 12 becomes 012 and 5 becomes
                    ' 005.
                    OUT_DATA &= "," & Val(ODR.Item("tb1_保険者番号")).ToString("000")
                    ' The name is looked up in 保険者マスタ with a condition built from the raw key
                    ' values, for example TCD=7 AND HCD=12. It is quoted, but inner quotes are not
                    ' doubled as they are for the H010 fields.
                    OUT_DATA &= "," & Chr(34) & Refer("保険者マスタ", "HNM", "TCD=" & ODR.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & ODR.Item("tb1_保険者番号")) & Chr(34)
                    ' The H010 text field becomes an empty field when it is DBNull or empty.
                    ' Otherwise it is quoted, with inner double quotes doubled: the value a"b is
                    ' written as "a""b". AndAlso keeps Length from being read on DBNull, and the
                    ' call is late-bound on the Object returned by Item.
                    OUT_DATA &= "," & If(Not IsDBNull(ODR.Item("tb1_H01001")) AndAlso ODR.Item("tb1_H01001").Length > 0, Chr(34) & Replace(CStr(ODR.Item("tb1_H01001")), """", """""") & Chr(34), "")
                    ' The remaining fields of the block are appended unquoted, in the value's
                    ' default string form, and their order must follow the header's #091 to #140
                    ' sequence.
                    OUT_DATA &= "," & ODR.Item("tb1_H09101")
                    OUT_DATA &= "," & ODR.Item("tb1_H09201")
                    OUT_DATA &= "," & ODR.Item("tb2_H11201")
                    OUT_DATA &= "," & ODR.Item("tb3_H17201")
                    OUT_DATA &= "," & ODR.Item("tb1_H09301")
                    OUT_DATA &= "," & ODR.Item("tb1_H09401")
                    OUT_DATA &= "," & ODR.Item("tb1_H09501")
                    OUT_DATA &= "," & ODR.Item("tb2_H11501")
                    OUT_DATA &= "," & ODR.Item("tb3_H17501")
                    OUT_DATA &= "," & ODR.Item("tb1_H09601")
                    OUT_DATA &= "," & ODR.Item("tb1_H09701")
                    OUT_DATA &= "," & ODR.Item("tb1_H09801")
                    OUT_DATA &= "," & ODR.Item("tb2_H11801")
                    OUT_DATA &= "," & ODR.Item("tb3_H17801")
                    OUT_DATA &= "," & ODR.Item("tb1_H09901")
                    OUT_DATA &= "," & ODR.Item("tb1_H10001")
                    OUT_DATA &= "," & ODR.Item("tb2_H13101")
                    OUT_DATA &= "," & ODR.Item("tb2_H13201")
                    OUT_DATA &= "," & ODR.Item("tb2_H15201")
                    OUT_DATA &= "," & ODR.Item("tb3_H19201")
                    OUT_DATA &= "," & ODR.Item("tb2_H13301")
                    OUT_DATA &= "," & ODR.Item("tb2_H13401")
                    OUT_DATA &= "," & ODR.Item("tb2_H13501")
                    OUT_DATA &= "," & ODR.Item("tb2_H15501")
                    OUT_DATA &= "," & ODR.Item("tb3_H19501")
                    OUT_DATA &= "," & ODR.Item("tb2_H13601")
                    OUT_DATA &= "," & ODR.Item("tb2_H13701")
                    OUT_DATA &= "," & ODR.Item("tb2_H13801")
                    OUT_DATA &= "," & ODR.Item("tb2_H15801")
                    OUT_DATA &= "," & ODR.Item("tb3_H19801")
                    OUT_DATA &= "," & ODR.Item("tb2_H13901")
                    OUT_DATA &= "," & ODR.Item("tb2_H14001")

                    ' The second block, ending in 02, fills the A header columns, starting with
                    ' its own quoted H010 text field.
                    OUT_DATA &= "," & If(Not IsDBNull(ODR.Item("tb1_H01002")) AndAlso ODR.Item("tb1_H01002").Length > 0, Chr(34) & Replace(CStr(ODR.Item("tb1_H01002")), """", """""") & Chr(34), "")
                    OUT_DATA &= "," & ODR.Item("tb1_H09102")
                    OUT_DATA &= "," & ODR.Item("tb1_H09202")
                    OUT_DATA &= "," & ODR.Item("tb2_H11202")
                    OUT_DATA &= "," & ODR.Item("tb3_H17202")
                    OUT_DATA &= "," & ODR.Item("tb1_H09302")
                    OUT_DATA &= "," & ODR.Item("tb1_H09402")
                    OUT_DATA &= "," & ODR.Item("tb1_H09502")
                    OUT_DATA &= "," & ODR.Item("tb2_H11502")
                    OUT_DATA &= "," & ODR.Item("tb3_H17502")
                    OUT_DATA &= "," & ODR.Item("tb1_H09602")
                    OUT_DATA &= "," & ODR.Item("tb1_H09702")
                    OUT_DATA &= "," & ODR.Item("tb1_H09802")
                    OUT_DATA &= "," & ODR.Item("tb2_H11802")
                    OUT_DATA &= "," & ODR.Item("tb3_H17802")
                    OUT_DATA &= "," & ODR.Item("tb1_H09902")
                    OUT_DATA &= "," & ODR.Item("tb1_H10002")
                    OUT_DATA &= "," & ODR.Item("tb2_H13102")
                    OUT_DATA &= "," & ODR.Item("tb2_H13202")
                    OUT_DATA &= "," & ODR.Item("tb2_H15202")
                    OUT_DATA &= "," & ODR.Item("tb3_H19202")
                    OUT_DATA &= "," & ODR.Item("tb2_H13302")
                    OUT_DATA &= "," & ODR.Item("tb2_H13402")
                    OUT_DATA &= "," & ODR.Item("tb2_H13502")
                    OUT_DATA &= "," & ODR.Item("tb2_H15502")
                    OUT_DATA &= "," & ODR.Item("tb3_H19502")
                    OUT_DATA &= "," & ODR.Item("tb2_H13602")
                    OUT_DATA &= "," & ODR.Item("tb2_H13702")
                    OUT_DATA &= "," & ODR.Item("tb2_H13802")
                    OUT_DATA &= "," & ODR.Item("tb2_H15802")
                    OUT_DATA &= "," & ODR.Item("tb3_H19802")
                    OUT_DATA &= "," & ODR.Item("tb2_H13902")
                    OUT_DATA &= "," & ODR.Item("tb2_H14002")
                    ' The third block, ending in 03, fills the B header columns with the same
                    ' quoting rule for its leading text field.
                    OUT_DATA &= "," & If(Not IsDBNull(ODR.Item("tb1_H01003")) AndAlso ODR.Item("tb1_H01003").Length > 0, Chr(34) & Replace(CStr(ODR.Item("tb1_H01003")), """", """""") & Chr(34), "")
                    OUT_DATA &= "," & ODR.Item("tb1_H09103")
                    OUT_DATA &= "," & ODR.Item("tb1_H09203")
                    OUT_DATA &= "," & ODR.Item("tb2_H11203")
                    OUT_DATA &= "," & ODR.Item("tb3_H17203")
                    OUT_DATA &= "," & ODR.Item("tb1_H09303")
                    OUT_DATA &= "," & ODR.Item("tb1_H09403")
                    OUT_DATA &= "," & ODR.Item("tb1_H09503")
                    OUT_DATA &= "," & ODR.Item("tb2_H11503")
                    OUT_DATA &= "," & ODR.Item("tb3_H17503")
                    OUT_DATA &= "," & ODR.Item("tb1_H09603")
                    OUT_DATA &= "," & ODR.Item("tb1_H09703")
                    OUT_DATA &= "," & ODR.Item("tb1_H09803")
                    OUT_DATA &= "," & ODR.Item("tb2_H11803")
                    OUT_DATA &= "," & ODR.Item("tb3_H17803")
                    OUT_DATA &= "," & ODR.Item("tb1_H09903")
                    OUT_DATA &= "," & ODR.Item("tb1_H10003")
                    OUT_DATA &= "," & ODR.Item("tb2_H13103")
                    OUT_DATA &= "," & ODR.Item("tb2_H13203")
                    OUT_DATA &= "," & ODR.Item("tb2_H15203")
                    OUT_DATA &= "," & ODR.Item("tb3_H19203")
                    OUT_DATA &= "," & ODR.Item("tb2_H13303")
                    OUT_DATA &= "," & ODR.Item("tb2_H13403")
                    OUT_DATA &= "," & ODR.Item("tb2_H13503")
                    OUT_DATA &= "," & ODR.Item("tb2_H15503")
                    OUT_DATA &= "," & ODR.Item("tb3_H19503")
                    OUT_DATA &= "," & ODR.Item("tb2_H13603")
                    OUT_DATA &= "," & ODR.Item("tb2_H13703")
                    OUT_DATA &= "," & ODR.Item("tb2_H13803")
                    OUT_DATA &= "," & ODR.Item("tb2_H15803")
                    OUT_DATA &= "," & ODR.Item("tb3_H19803")
                    OUT_DATA &= "," & ODR.Item("tb2_H13903")
                    OUT_DATA &= "," & ODR.Item("tb2_H14003")
                    ' The fourth block, ending in 04, fills the C header columns.
                    OUT_DATA &= "," & If(Not IsDBNull(ODR.Item("tb1_H01004")) AndAlso ODR.Item("tb1_H01004").Length > 0, Chr(34) & Replace(CStr(ODR.Item("tb1_H01004")), """", """""") & Chr(34), "")
                    OUT_DATA &= "," & ODR.Item("tb1_H09104")
                    OUT_DATA &= "," & ODR.Item("tb1_H09204")
                    OUT_DATA &= "," & ODR.Item("tb2_H11204")
                    OUT_DATA &= "," & ODR.Item("tb3_H17204")
                    OUT_DATA &= "," & ODR.Item("tb1_H09304")
                    OUT_DATA &= "," & ODR.Item("tb1_H09404")
                    OUT_DATA &= "," & ODR.Item("tb1_H09504")
                    OUT_DATA &= "," & ODR.Item("tb2_H11504")
                    OUT_DATA &= "," & ODR.Item("tb3_H17504")
                    OUT_DATA &= "," & ODR.Item("tb1_H09604")
                    OUT_DATA &= "," & ODR.Item("tb1_H09704")
                    OUT_DATA &= "," & ODR.Item("tb1_H09804")
                    OUT_DATA &= "," & ODR.Item("tb2_H11804")
                    OUT_DATA &= "," & ODR.Item("tb3_H17804")
                    OUT_DATA &= "," & ODR.Item("tb1_H09904")
                    OUT_DATA &= "," & ODR.Item("tb1_H10004")
                    OUT_DATA &= "," & ODR.Item("tb2_H13104")
                    OUT_DATA &= "," & ODR.Item("tb2_H13204")
                    OUT_DATA &= "," & ODR.Item("tb2_H15204")
                    OUT_DATA &= "," & ODR.Item("tb3_H19204")
                    OUT_DATA &= "," & ODR.Item("tb2_H13304")
                    OUT_DATA &= "," & ODR.Item("tb2_H13404")
                    OUT_DATA &= "," & ODR.Item("tb2_H13504")
                    OUT_DATA &= "," & ODR.Item("tb2_H15504")
                    OUT_DATA &= "," & ODR.Item("tb3_H19504")
                    OUT_DATA &= "," & ODR.Item("tb2_H13604")
                    OUT_DATA &= "," & ODR.Item("tb2_H13704")
                    OUT_DATA &= "," & ODR.Item("tb2_H13804")
                    OUT_DATA &= "," & ODR.Item("tb2_H15804")
                    OUT_DATA &= "," & ODR.Item("tb3_H19804")
                    OUT_DATA &= "," & ODR.Item("tb2_H13904")
                    OUT_DATA &= "," & ODR.Item("tb2_H14004")
                    OUT_DATA &= "," & ODR.Item("tb1_H091I")
                    OUT_DATA &= "," & ODR.Item("tb1_H092I")
                    OUT_DATA &= "," & ODR.Item("tb2_H112I")
                    OUT_DATA &= "," & ODR.Item("tb3_H172I")
                    OUT_DATA &= "," & ODR.Item("tb1_H093I")
                    OUT_DATA &= "," & ODR.Item("tb1_H094I")
                    OUT_DATA &= "," & ODR.Item("tb1_H095I")
                    OUT_DATA &= "," & ODR.Item("tb2_H115I")
                    OUT_DATA &= "," & ODR.Item("tb3_H175I")
                    OUT_DATA &= "," & ODR.Item("tb1_H096I")
                    OUT_DATA &= "," & ODR.Item("tb1_H097I")
                    OUT_DATA &= "," & ODR.Item("tb1_H098I")
                    OUT_DATA &= "," & ODR.Item("tb2_H118I")
                    OUT_DATA &= "," & ODR.Item("tb3_H178I")
                    OUT_DATA &= "," & ODR.Item("tb1_H099I")
                    OUT_DATA &= "," & ODR.Item("tb1_H100I")
                    OUT_DATA &= "," & ODR.Item("tb2_H131I")
                    OUT_DATA &= "," & ODR.Item("tb2_H132I")
                    OUT_DATA &= "," & ODR.Item("tb2_H152I")
                    OUT_DATA &= "," & ODR.Item("tb3_H192I")
                    OUT_DATA &= "," & ODR.Item("tb2_H133I")
                    OUT_DATA &= "," & ODR.Item("tb2_H134I")
                    OUT_DATA &= "," & ODR.Item("tb2_H135I")
                    OUT_DATA &= "," & ODR.Item("tb2_H155I")
                    OUT_DATA &= "," & ODR.Item("tb3_H195I")
                    OUT_DATA &= "," & ODR.Item("tb2_H136I")
                    OUT_DATA &= "," & ODR.Item("tb2_H137I")
                    OUT_DATA &= "," & ODR.Item("tb2_H138I")
                    OUT_DATA &= "," & ODR.Item("tb2_H158I")
                    OUT_DATA &= "," & ODR.Item("tb3_H198I")
                    OUT_DATA &= "," & ODR.Item("tb2_H139I")
                    OUT_DATA &= "," & ODR.Item("tb2_H140I")
                    ' Only data lines pass through CNM_CUT before being written; the header line
                    ' is written as built.
                    writer.WriteLine(CNM_CUT(OUT_DATA))
                    ' OUTCNT goes up only after the line is written, so it matches the number of
                    ' data lines in the file.
                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the buffered lines to disk before ERRSW is cleared, so Finally
            ' does not close the writer a second time.
            writer.Close()
            ERRSW = False
        Catch ex As Exception
            ' Clearing the count makes Finally treat a failed export like an empty one.
            OUTCNT = 0
            ' The original exception is kept as InnerException, and the message gains the method
            ' name as a prefix so the caller can see which export failed.
            Throw New Exception("基22F4続CSV出力 " & ex.Message, ex)
        Finally
            ' This runs only when the Try block did not reach its normal Close, so the file handle
            ' is released before the delete below tries to remove the file.
            If ERRSW = True Then
                writer.Close()
            End If
            ' With no data rows, the file is deleted even though its header was written. The same
            ' happens when a failure occurs, even after some rows, because Catch sets OUTCNT to 0;
            ' nothing is then added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                IO.File.Delete(pPATH)
            Else
                ' When lines were written, they are added to CHKCNT, which is not reset here and
                ' therefore builds up across successive export calls.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on both success and failure, after the file handling above.
            If ODR IsNot Nothing Then
                ODR.Dispose()
            End If
        End Try
        基22F4続CSV出力 = True
    End Function

End Class
