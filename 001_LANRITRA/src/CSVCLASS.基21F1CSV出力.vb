' Exports one data checklist to a CSV file. A single query joins three tables that share year,
' prefecture number and insurer number, and each joined row becomes one line of 187 fields. The
' method writes the header first, then streams rows from an ODBC reader. For each row it formats
' the year with GetWareki2, zero-pads the two codes, looks up the name with Refer and passes the
' finished line through CNM_CUT. It relies on DBC to run the query and on two class fields:
' OUTCNT, which counts the data rows written by this call, and CHKCNT, a running total it adds to.
' A run that writes no data rows, or that fails after the file is opened, leaves no file behind.
Imports System.IO
Imports System.IO.Directory
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CHKIB.COMMON
Imports CHKIB.ERRCLASS
Imports CHKIB.MSG


Partial Public Class CSVCLASS

    '
    '   21データチェックリスト　CSV出力
    '

    Public Function 基21F1CSV出力(ByVal g選択 As Integer, ByVal pPATH As String _
                                            , ByVal pﾈﾝﾄﾞ As String _
                                            , ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
                                            , ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so the Finally block can tell whether the query ever ran; a failure
        ' before ExecuteSql2 returns leaves it unset, and the dispose is skipped.
        Dim RdTmp As OdbcDataReader = Nothing

        ' Holds the whole SELECT statement, built by concatenation and passed as one string to
        ' DBC.ExecuteSql2, with the filter values written straight into the text.
        Dim SqlstrBase As String = ""

        基21F1CSV出力 = False

        '/////////////////////////////////////////////////////////////////////
        'SELECT構築
        '/////////////////////////////////////////////////////////////////////
        SqlstrBase = "select "
        ' Every column is aliased with its table prefix, such as tb1_ or tb2_, and the row loop
        ' reads each value back by that alias, so an alias renamed here must be renamed in the
        ' loop as well.
        SqlstrBase += " tb1.年度 As tb1_年度"                   '//年度
        SqlstrBase += ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlstrBase += ",tb1.保険者番号 As tb1_保険者番号"
        ' The four runs that start here pick the same 37 items, with the final two digits 01, 02,
        ' 03 and 04; in the CSV these become the blocks headed with no suffix and with A, B and C.
        ' Items 010–022 and 041 come from tb1, items 023–026, 053–060 and 063–066 from tb2, and
        ' items 093–096 and 113–116 from tb3.
        SqlstrBase += ",tb1.H01001 As tb1_H01001"
        SqlstrBase += ",tb1.H01101 As tb1_H01101"
        SqlstrBase += ",tb1.H01201 As tb1_H01201"
        SqlstrBase += ",tb1.H01301 As tb1_H01301"
        SqlstrBase += ",tb1.H01401 As tb1_H01401"
        SqlstrBase += ",tb1.H01501 As tb1_H01501"
        SqlstrBase += ",tb1.H01601 As tb1_H01601"
        SqlstrBase += ",tb1.H01701 As tb1_H01701"
        SqlstrBase += ",tb1.H01801 As tb1_H01801"
        SqlstrBase += ",tb1.H01901 As tb1_H01901"
        SqlstrBase += ",tb1.H02001 As tb1_H02001"
        SqlstrBase += ",tb1.H02201 As tb1_H02201"
        SqlstrBase += ",tb2.H02301 As tb2_H02301"
        SqlstrBase += ",tb2.H02401 As tb2_H02401"
        SqlstrBase += ",tb2.H02501 As tb2_H02501"
        SqlstrBase += ",tb2.H02601 As tb2_H02601"
        SqlstrBase += ",tb3.H09301 As tb3_H09301"
        SqlstrBase += ",tb3.H09401 As tb3_H09401"
        SqlstrBase += ",tb3.H09501 As tb3_H09501"
        SqlstrBase += ",tb3.H09601 As tb3_H09601"
        ' H041 is selected here, after the 09x items, but the loop writes it after H060 to match
        ' the header; the order of this list does not shape the output because values are fetched
        ' by alias.
        SqlstrBase += ",tb1.H04101 As tb1_H04101"
        SqlstrBase += ",tb2.H05301 As tb2_H05301"
        SqlstrBase += ",tb2.H05401 As tb2_H05401"
        SqlstrBase += ",tb2.H05501 As tb2_H05501"
        SqlstrBase += ",tb2.H05601 As tb2_H05601"
        SqlstrBase += ",tb2.H05701 As tb2_H05701"
        SqlstrBase += ",tb2.H05801 As tb2_H05801"
        SqlstrBase += ",tb2.H05901 As tb2_H05901"
        SqlstrBase += ",tb2.H06001 As tb2_H06001"
        SqlstrBase += ",tb2.H06301 As tb2_H06301"
        SqlstrBase += ",tb2.H06401 As tb2_H06401"
        SqlstrBase += ",tb2.H06501 As tb2_H06501"
        SqlstrBase += ",tb2.H06601 As tb2_H06601"
        SqlstrBase += ",tb3.H11301 As tb3_H11301"
        SqlstrBase += ",tb3.H11401 As tb3_H11401"
        SqlstrBase += ",tb3.H11501 As tb3_H11501"
        SqlstrBase += ",tb3.H11601 As tb3_H11601"
        ' Second run, columns ending in 02, written under the header labels that end in A.
        SqlstrBase += ",tb1.H01002 As tb1_H01002"
        SqlstrBase += ",tb1.H01102 As tb1_H01102"
        SqlstrBase += ",tb1.H01202 As tb1_H01202"
        SqlstrBase += ",tb1.H01302 As tb1_H01302"
        SqlstrBase += ",tb1.H01402 As tb1_H01402"
        SqlstrBase += ",tb1.H01502 As tb1_H01502"
        SqlstrBase += ",tb1.H01602 As tb1_H01602"
        SqlstrBase += ",tb1.H01702 As tb1_H01702"
        SqlstrBase += ",tb1.H01802 As tb1_H01802"
        SqlstrBase += ",tb1.H01902 As tb1_H01902"
        SqlstrBase += ",tb1.H02002 As tb1_H02002"
        SqlstrBase += ",tb1.H02202 As tb1_H02202"
        SqlstrBase += ",tb2.H02302 As tb2_H02302"
        SqlstrBase += ",tb2.H02402 As tb2_H02402"
        SqlstrBase += ",tb2.H02502 As tb2_H02502"
        SqlstrBase += ",tb2.H02602 As tb2_H02602"
        SqlstrBase += ",tb3.H09302 As tb3_H09302"
        SqlstrBase += ",tb3.H09402 As tb3_H09402"
        SqlstrBase += ",tb3.H09502 As tb3_H09502"
        SqlstrBase += ",tb3.H09602 As tb3_H09602"
        SqlstrBase += ",tb1.H04102 As tb1_H04102"
        SqlstrBase += ",tb2.H05302 As tb2_H05302"
        SqlstrBase += ",tb2.H05402 As tb2_H05402"
        SqlstrBase += ",tb2.H05502 As tb2_H05502"
        SqlstrBase += ",tb2.H05602 As tb2_H05602"
        SqlstrBase += ",tb2.H05702 As tb2_H05702"
        SqlstrBase += ",tb2.H05802 As tb2_H05802"
        SqlstrBase += ",tb2.H05902 As tb2_H05902"
        SqlstrBase += ",tb2.H06002 As tb2_H06002"
        SqlstrBase += ",tb2.H06302 As tb2_H06302"
        SqlstrBase += ",tb2.H06402 As tb2_H06402"
        SqlstrBase += ",tb2.H06502 As tb2_H06502"
        SqlstrBase += ",tb2.H06602 As tb2_H06602"
        SqlstrBase += ",tb3.H11302 As tb3_H11302"
        SqlstrBase += ",tb3.H11402 As tb3_H11402"
        SqlstrBase += ",tb3.H11502 As tb3_H11502"
        SqlstrBase += ",tb3.H11602 As tb3_H11602"
        ' Third run, columns ending in 03, written under the labels that end in B.
        SqlstrBase += ",tb1.H01003 As tb1_H01003"
        SqlstrBase += ",tb1.H01103 As tb1_H01103"
        SqlstrBase += ",tb1.H01203 As tb1_H01203"
        SqlstrBase += ",tb1.H01303 As tb1_H01303"
        SqlstrBase += ",tb1.H01403 As tb1_H01403"
        SqlstrBase += ",tb1.H01503 As tb1_H01503"
        SqlstrBase += ",tb1.H01603 As tb1_H01603"
        SqlstrBase += ",tb1.H01703 As tb1_H01703"
        SqlstrBase += ",tb1.H01803 As tb1_H01803"
        SqlstrBase += ",tb1.H01903 As tb1_H01903"
        SqlstrBase += ",tb1.H02003 As tb1_H02003"
        SqlstrBase += ",tb1.H02203 As tb1_H02203"
        SqlstrBase += ",tb2.H02303 As tb2_H02303"
        SqlstrBase += ",tb2.H02403 As tb2_H02403"
        SqlstrBase += ",tb2.H02503 As tb2_H02503"
        SqlstrBase += ",tb2.H02603 As tb2_H02603"
        SqlstrBase += ",tb3.H09303 As tb3_H09303"
        SqlstrBase += ",tb3.H09403 As tb3_H09403"
        SqlstrBase += ",tb3.H09503 As tb3_H09503"
        SqlstrBase += ",tb3.H09603 As tb3_H09603"
        SqlstrBase += ",tb1.H04103 As tb1_H04103"
        SqlstrBase += ",tb2.H05303 As tb2_H05303"
        SqlstrBase += ",tb2.H05403 As tb2_H05403"
        SqlstrBase += ",tb2.H05503 As tb2_H05503"
        SqlstrBase += ",tb2.H05603 As tb2_H05603"
        SqlstrBase += ",tb2.H05703 As tb2_H05703"
        SqlstrBase += ",tb2.H05803 As tb2_H05803"
        SqlstrBase += ",tb2.H05903 As tb2_H05903"
        SqlstrBase += ",tb2.H06003 As tb2_H06003"
        SqlstrBase += ",tb2.H06303 As tb2_H06303"
        SqlstrBase += ",tb2.H06403 As tb2_H06403"
        SqlstrBase += ",tb2.H06503 As tb2_H06503"
        SqlstrBase += ",tb2.H06603 As tb2_H06603"
        SqlstrBase += ",tb3.H11303 As tb3_H11303"
        SqlstrBase += ",tb3.H11403 As tb3_H11403"
        SqlstrBase += ",tb3.H11503 As tb3_H11503"
        SqlstrBase += ",tb3.H11603 As tb3_H11603"
        ' Fourth run, columns ending in 04, written under the labels that end in C.
        SqlstrBase += ",tb1.H01004 As tb1_H01004"
        SqlstrBase += ",tb1.H01104 As tb1_H01104"
        SqlstrBase += ",tb1.H01204 As tb1_H01204"
        SqlstrBase += ",tb1.H01304 As tb1_H01304"
        SqlstrBase += ",tb1.H01404 As tb1_H01404"
        SqlstrBase += ",tb1.H01504 As tb1_H01504"
        SqlstrBase += ",tb1.H01604 As tb1_H01604"
        SqlstrBase += ",tb1.H01704 As tb1_H01704"
        SqlstrBase += ",tb1.H01804 As tb1_H01804"
        SqlstrBase += ",tb1.H01904 As tb1_H01904"
        SqlstrBase += ",tb1.H02004 As tb1_H02004"
        SqlstrBase += ",tb1.H02204 As tb1_H02204"
        SqlstrBase += ",tb2.H02304 As tb2_H02304"
        SqlstrBase += ",tb2.H02404 As tb2_H02404"
        SqlstrBase += ",tb2.H02504 As tb2_H02504"
        SqlstrBase += ",tb2.H02604 As tb2_H02604"
        SqlstrBase += ",tb3.H09304 As tb3_H09304"
        SqlstrBase += ",tb3.H09404 As tb3_H09404"
        SqlstrBase += ",tb3.H09504 As tb3_H09504"
        SqlstrBase += ",tb3.H09604 As tb3_H09604"
        SqlstrBase += ",tb1.H04104 As tb1_H04104"
        SqlstrBase += ",tb2.H05304 As tb2_H05304"
        SqlstrBase += ",tb2.H05404 As tb2_H05404"
        SqlstrBase += ",tb2.H05504 As tb2_H05504"
        SqlstrBase += ",tb2.H05604 As tb2_H05604"
        SqlstrBase += ",tb2.H05704 As tb2_H05704"
        SqlstrBase += ",tb2.H05804 As tb2_H05804"
        SqlstrBase += ",tb2.H05904 As tb2_H05904"
        SqlstrBase += ",tb2.H06004 As tb2_H06004"
        SqlstrBase += ",tb2.H06304 As tb2_H06304"
        SqlstrBase += ",tb2.H06404 As tb2_H06404"
        SqlstrBase += ",tb2.H06504 As tb2_H06504"
        SqlstrBase += ",tb2.H06604 As tb2_H06604"
        SqlstrBase += ",tb3.H11304 As tb3_H11304"
        SqlstrBase += ",tb3.H11404 As tb3_H11404"
        SqlstrBase += ",tb3.H11504 As tb3_H11504"
        SqlstrBase += ",tb3.H11604 As tb3_H11604"
        SqlstrBase += ",tb1.H011I As tb1_H011I"
        SqlstrBase += ",tb1.H012I As tb1_H012I"
        SqlstrBase += ",tb1.H013I As tb1_H013I"
        SqlstrBase += ",tb1.H014I As tb1_H014I"
        SqlstrBase += ",tb1.H015I As tb1_H015I"
        SqlstrBase += ",tb1.H016I As tb1_H016I"
        SqlstrBase += ",tb1.H017I As tb1_H017I"
        SqlstrBase += ",tb1.H018I As tb1_H018I"
        SqlstrBase += ",tb1.H019I As tb1_H019I"
        SqlstrBase += ",tb1.H020I As tb1_H020I"
        SqlstrBase += ",tb1.H022I As tb1_H022I"
        SqlstrBase += ",tb2.H023I As tb2_H023I"
        SqlstrBase += ",tb2.H024I As tb2_H024I"
        SqlstrBase += ",tb2.H025I As tb2_H025I"
        SqlstrBase += ",tb2.H026I As tb2_H026I"
        SqlstrBase += ",tb3.H093I As tb3_H093I"
        SqlstrBase += ",tb3.H094I As tb3_H094I"
        SqlstrBase += ",tb3.H095I As tb3_H095I"
        SqlstrBase += ",tb3.H096I As tb3_H096I"
        SqlstrBase += ",tb2.H053I As tb2_H053I"
        SqlstrBase += ",tb2.H054I As tb2_H054I"
        SqlstrBase += ",tb2.H055I As tb2_H055I"
        SqlstrBase += ",tb2.H056I As tb2_H056I"
        SqlstrBase += ",tb2.H057I As tb2_H057I"
        SqlstrBase += ",tb2.H058I As tb2_H058I"
        SqlstrBase += ",tb2.H059I As tb2_H059I"
        SqlstrBase += ",tb2.H060I As tb2_H060I"
        SqlstrBase += ",tb2.H063I As tb2_H063I"
        SqlstrBase += ",tb2.H064I As tb2_H064I"
        SqlstrBase += ",tb2.H065I As tb2_H065I"
        SqlstrBase += ",tb2.H066I As tb2_H066I"
        SqlstrBase += ",tb3.H113I As tb3_H113I"
        SqlstrBase += ",tb3.H114I As tb3_H114I"
        SqlstrBase += ",tb3.H115I As tb3_H115I"
        SqlstrBase += ",tb3.H116I As tb3_H116I"
        SqlstrBase += " from 様式21HF1 As tb1 "
        ' Both joins match all three key columns, so a key is exported only when 様式21HF1, 様式21HF12
        ' and 様式21HF13 all hold a row for it; a key missing from any one table produces no line.
        SqlstrBase += " inner join 様式21HF12 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        SqlstrBase += " inner join 様式21HF13 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' The year is embedded as a quoted literal with each single quote doubled, so a value such
        ' as 20'1 becomes '20''1' and does not end the literal early.
        SqlstrBase += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the prefecture text into a number before it is embedded. It reads leading
        ' digits and stops at the first character it cannot use: "13" gives 13, "13x" gives 13,
        ' and "x" gives 0, which selects prefecture number 0.
        SqlstrBase += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL as a literal, so the database picks the branch. With 0 the
        ' predicate reads (0=0 and tb1.保険者番号=N) or (0=1 and ...), which keeps only insurer N,
        ' taken as Val of the insurer argument. With 1 the first branch is false, every insurer
        ' whose master row has SEL=1 is kept, and the insurer argument is ignored. Any other value
        ' makes both branches false, no rows return, and the header-only file is deleted in
        ' Finally.
        SqlstrBase += "   and   ((" & g選択 & "=0"
        SqlstrBase += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        ' The scalar subquery looks up SEL for the row's own prefecture and insurer in 保険者マスタ;
        ' when no master row exists it yields NULL, which is not equal to 1, so that insurer is
        ' left out.
        SqlstrBase += "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号"
        SqlstrBase += "   and   HCD=tb1.保険者番号)=1)) "

        ' Rows arrive sorted by year, then prefecture, then insurer, and are written in that
        ' order, since the loop does no sorting of its own.
        SqlstrBase += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        '/////////////////////////////////////////////////////////////////////
        'データリーダー open
        '/////////////////////////////////////////////////////////////////////
        Dim fFLG As Boolean = False
        ' Rebuilt from empty for every data row.
        Dim OutLine As String = ""

        ' The file is written in code page 932 rather than the StreamWriter default, so the
        ' Japanese header labels and all text values are encoded in that code page.
        Dim ENC As System.Text.Encoding = Encoding.GetEncoding(932)
        ' Setting append to False replaces any existing file at pPATH. This call sits outside the
        ' Try, so if the path cannot be opened the exception leaves the method as raised: it has
        ' no method-name prefix, and the cleanup in Finally does not run.
        Dim objFS As StreamWriter = New StreamWriter(pPATH, False, ENC)

        ' fFLG stays True until the normal close succeeds. Finally uses it to close the writer
        ' only when the Try was left early, so the file is closed before the delete check acts on
        ' it.
        fFLG = True

        ' Everything that writes to the file or reads the database sits inside the Try, so any
        ' failure there runs the cleanup in Finally.
        Try

            'クライテリアCSVの内容をビルドする
            Dim OutString As String = ""
            ' The header row holds four key labels and then five blocks of item labels, each label
            ' wrapped in double quotes. Every data row must produce the same 187 fields in the
            ' same order (4 + 37 × 4 + 35), so adding or moving an item means changing the SELECT,
            ' this header and the row loop together.
            OutString += """" & "年度" & """"
            OutString += "," & """" & "都道府県番号" & """"
            OutString += "," & """" & "市町村番号" & """"
            OutString += "," & """" & "市町村名" & """"
            ' First item block, filled from the columns ending in 01. Its order is 010–020, 022,
            ' 023–026, 093–096, 053–060, 041, 063–066, 113–116, and the A, B and C blocks repeat
            ' it.
            OutString += "," & """" & "#010" & """"
            OutString += "," & """" & "#011" & """"
            OutString += "," & """" & "#012" & """"
            OutString += "," & """" & "#013" & """"
            OutString += "," & """" & "#014" & """"
            OutString += "," & """" & "#015" & """"
            OutString += "," & """" & "#016" & """"
            OutString += "," & """" & "#017" & """"
            OutString += "," & """" & "#018" & """"
            OutString += "," & """" & "#019" & """"
            OutString += "," & """" & "#020" & """"
            OutString += "," & """" & "#022" & """"
            OutString += "," & """" & "#023" & """"
            OutString += "," & """" & "#024" & """"
            OutString += "," & """" & "#025" & """"
            OutString += "," & """" & "#026" & """"
            OutString += "," & """" & "#093" & """"
            OutString += "," & """" & "#094" & """"
            OutString += "," & """" & "#095" & """"
            OutString += "," & """" & "#096" & """"
            OutString += "," & """" & "#053" & """"
            OutString += "," & """" & "#054" & """"
            OutString += "," & """" & "#055" & """"
            OutString += "," & """" & "#056" & """"
            OutString += "," & """" & "#057" & """"
            OutString += "," & """" & "#058" & """"
            OutString += "," & """" & "#059" & """"
            OutString += "," & """" & "#060" & """"
            OutString += "," & """" & "#041" & """"
            OutString += "," & """" & "#063" & """"
            OutString += "," & """" & "#064" & """"
            OutString += "," & """" & "#065" & """"
            OutString += "," & """" & "#066" & """"
            OutString += "," & """" & "#113" & """"
            OutString += "," & """" & "#114" & """"
            OutString += "," & """" & "#115" & """"
            OutString += "," & """" & "#116" & """"

            ' A block, filled from the columns ending in 02, in the same order as the first block.
            OutString += "," & """" & "#010A" & """"
            OutString += "," & """" & "#011A" & """"
            OutString += "," & """" & "#012A" & """"
            OutString += "," & """" & "#013A" & """"
            OutString += "," & """" & "#014A" & """"
            OutString += "," & """" & "#015A" & """"
            OutString += "," & """" & "#016A" & """"
            OutString += "," & """" & "#017A" & """"
            OutString += "," & """" & "#018A" & """"
            OutString += "," & """" & "#019A" & """"
            OutString += "," & """" & "#020A" & """"
            OutString += "," & """" & "#022A" & """"
            OutString += "," & """" & "#023A" & """"
            OutString += "," & """" & "#024A" & """"
            OutString += "," & """" & "#025A" & """"
            OutString += "," & """" & "#026A" & """"
            OutString += "," & """" & "#093A" & """"
            OutString += "," & """" & "#094A" & """"
            OutString += "," & """" & "#095A" & """"
            OutString += "," & """" & "#096A" & """"
            OutString += "," & """" & "#053A" & """"
            OutString += "," & """" & "#054A" & """"
            OutString += "," & """" & "#055A" & """"
            OutString += "," & """" & "#056A" & """"
            OutString += "," & """" & "#057A" & """"
            OutString += "," & """" & "#058A" & """"
            OutString += "," & """" & "#059A" & """"
            OutString += "," & """" & "#060A" & """"
            OutString += "," & """" & "#041A" & """"
            OutString += "," & """" & "#063A" & """"
            OutString += "," & """" & "#064A" & """"
            OutString += "," & """" & "#065A" & """"
            OutString += "," & """" & "#066A" & """"
            OutString += "," & """" & "#113A" & """"
            OutString += "," & """" & "#114A" & """"
            OutString += "," & """" & "#115A" & """"
            OutString += "," & """" & "#116A" & """"

            ' B block, filled from the columns ending in 03.
            OutString += "," & """" & "#010B" & """"
            OutString += "," & """" & "#011B" & """"
            OutString += "," & """" & "#012B" & """"
            OutString += "," & """" & "#013B" & """"
            OutString += "," & """" & "#014B" & """"
            OutString += "," & """" & "#015B" & """"
            OutString += "," & """" & "#016B" & """"
            OutString += "," & """" & "#017B" & """"
            OutString += "," & """" & "#018B" & """"
            OutString += "," & """" & "#019B" & """"
            OutString += "," & """" & "#020B" & """"
            OutString += "," & """" & "#022B" & """"
            OutString += "," & """" & "#023B" & """"
            OutString += "," & """" & "#024B" & """"
            OutString += "," & """" & "#025B" & """"
            OutString += "," & """" & "#026B" & """"
            OutString += "," & """" & "#093B" & """"
            OutString += "," & """" & "#094B" & """"
            OutString += "," & """" & "#095B" & """"
            OutString += "," & """" & "#096B" & """"
            OutString += "," & """" & "#053B" & """"
            OutString += "," & """" & "#054B" & """"
            OutString += "," & """" & "#055B" & """"
            OutString += "," & """" & "#056B" & """"
            OutString += "," & """" & "#057B" & """"
            OutString += "," & """" & "#058B" & """"
            OutString += "," & """" & "#059B" & """"
            OutString += "," & """" & "#060B" & """"
            OutString += "," & """" & "#041B" & """"
            OutString += "," & """" & "#063B" & """"
            OutString += "," & """" & "#064B" & """"
            OutString += "," & """" & "#065B" & """"
            OutString += "," & """" & "#066B" & """"
            OutString += "," & """" & "#113B" & """"
            OutString += "," & """" & "#114B" & """"
            OutString += "," & """" & "#115B" & """"
            OutString += "," & """" & "#116B" & """"

            ' C block, filled from the columns ending in 04.
            OutString += "," & """" & "#010C" & """"
            OutString += "," & """" & "#011C" & """"
            OutString += "," & """" & "#012C" & """"
            OutString += "," & """" & "#013C" & """"
            OutString += "," & """" & "#014C" & """"
            OutString += "," & """" & "#015C" & """"
            OutString += "," & """" & "#016C" & """"
            OutString += "," & """" & "#017C" & """"
            OutString += "," & """" & "#018C" & """"
            OutString += "," & """" & "#019C" & """"
            OutString += "," & """" & "#020C" & """"
            OutString += "," & """" & "#022C" & """"
            OutString += "," & """" & "#023C" & """"
            OutString += "," & """" & "#024C" & """"
            OutString += "," & """" & "#025C" & """"
            OutString += "," & """" & "#026C" & """"
            OutString += "," & """" & "#093C" & """"
            OutString += "," & """" & "#094C" & """"
            OutString += "," & """" & "#095C" & """"
            OutString += "," & """" & "#096C" & """"
            OutString += "," & """" & "#053C" & """"
            OutString += "," & """" & "#054C" & """"
            OutString += "," & """" & "#055C" & """"
            OutString += "," & """" & "#056C" & """"
            OutString += "," & """" & "#057C" & """"
            OutString += "," & """" & "#058C" & """"
            OutString += "," & """" & "#059C" & """"
            OutString += "," & """" & "#060C" & """"
            OutString += "," & """" & "#041C" & """"
            OutString += "," & """" & "#063C" & """"
            OutString += "," & """" & "#064C" & """"
            OutString += "," & """" & "#065C" & """"
            OutString += "," & """" & "#066C" & """"
            OutString += "," & """" & "#113C" & """"
            OutString += "," & """" & "#114C" & """"
            OutString += "," & """" & "#115C" & """"
            OutString += "," & """" & "#116C" & """"

            OutString += "," & """" & "#011I" & """"
            OutString += "," & """" & "#012I" & """"
            OutString += "," & """" & "#013I" & """"
            OutString += "," & """" & "#014I" & """"
            OutString += "," & """" & "#015I" & """"
            OutString += "," & """" & "#016I" & """"
            OutString += "," & """" & "#017I" & """"
            OutString += "," & """" & "#018I" & """"
            OutString += "," & """" & "#019I" & """"
            OutString += "," & """" & "#020I" & """"
            OutString += "," & """" & "#022I" & """"
            OutString += "," & """" & "#023I" & """"
            OutString += "," & """" & "#024I" & """"
            OutString += "," & """" & "#025I" & """"
            OutString += "," & """" & "#026I" & """"
            OutString += "," & """" & "#093I" & """"
            OutString += "," & """" & "#094I" & """"
            OutString += "," & """" & "#095I" & """"
            OutString += "," & """" & "#096I" & """"
            OutString += "," & """" & "#053I" & """"
            OutString += "," & """" & "#054I" & """"
            OutString += "," & """" & "#055I" & """"
            OutString += "," & """" & "#056I" & """"
            OutString += "," & """" & "#057I" & """"
            OutString += "," & """" & "#058I" & """"
            OutString += "," & """" & "#059I" & """"
            OutString += "," & """" & "#060I" & """"
            OutString += "," & """" & "#063I" & """"
            OutString += "," & """" & "#064I" & """"
            OutString += "," & """" & "#065I" & """"
            OutString += "," & """" & "#066I" & """"
            OutString += "," & """" & "#113I" & """"
            OutString += "," & """" & "#114I" & """"
            OutString += "," & """" & "#115I" & """"
            OutString += "," & """" & "#116I" & """"

            ' The header is written before the query runs, so the file exists even when no rows
            ' come back; Finally removes it in that case.
            objFS.WriteLine(OutString)
            ' OUTCNT counts only this call's data rows. It is reset here so the cleanup in Finally
            ' can tell a header-only file from one with data.
            OUTCNT = 0

            ' Returns an open ODBC reader over the query; Finally disposes of it whether or not
            ' the loop completes.
            RdTmp = DBC.ExecuteSql2(SqlstrBase, True)
            ' With no matching rows the loop is skipped, OUTCNT stays 0, and Finally deletes the
            ' header-only file.
            If RdTmp.HasRows Then
                While (RdTmp.Read = True)
                    Dim 年度 As Date = RdTmp("tb1_年度")
                    OutLine = ""
                    ' The year value is formatted by GetWareki2 with the pattern ggJJ年度 and
                    ' written in quotes; the prefecture and insurer numbers that follow are
                    ' unquoted.
                    OutLine += """" & GetWareki2(RdTmp("tb1_年度"), "ggJJ年度") & """"
                    ' Val followed by ToString("00") zero-pads the prefecture number to at least
                    ' two digits: 1 gives 01, and 13 stays 13.
                    OutLine += "," & (Val(RdTmp("tb1_都道府県番号")).ToString("00"))
                    ' The insurer number is padded the same way to three digits: 7 gives 007 and
                    ' 45 gives 045, while 1234 keeps all four digits.
                    OutLine += "," & (Val(RdTmp("tb1_保険者番号")).ToString("000"))
                    ' The name is read from 保険者マスタ.HNM with a condition built from the row's raw
                    ' prefecture and insurer values, then placed between double quotes; this
                    ' lookup runs once for each output row.
                    OutLine += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & RdTmp("tb1_都道府県番号") & " AND " & "HCD" & "=" & RdTmp("tb1_保険者番号")) & """"
                    ' Each block's H010 value is the only item that gets CSV quoting. Embedded
                    ' double quotes are doubled, so a"b is written as "a""b", and a null or
                    ' zero-length value leaves the field empty with no quotes. The Length call on
                    ' the field value relies on late binding.
                    OutLine += "," & If(Not IsDBNull(RdTmp("tb1_H01001")) AndAlso (RdTmp("tb1_H01001")).Length > 0, """" & Replace(CStr(RdTmp("tb1_H01001")), """", """""") & """", "")
                    ' Every other item is appended as its plain string form, with no quotes and no
                    ' escaping.
                    OutLine += "," & RdTmp("tb1_H01101")
                    OutLine += "," & RdTmp("tb1_H01201")
                    OutLine += "," & RdTmp("tb1_H01301")
                    OutLine += "," & RdTmp("tb1_H01401")
                    OutLine += "," & RdTmp("tb1_H01501")
                    OutLine += "," & RdTmp("tb1_H01601")
                    OutLine += "," & RdTmp("tb1_H01701")
                    OutLine += "," & RdTmp("tb1_H01801")
                    OutLine += "," & RdTmp("tb1_H01901")
                    OutLine += "," & RdTmp("tb1_H02001")
                    OutLine += "," & RdTmp("tb1_H02201")
                    OutLine += "," & RdTmp("tb2_H02301")
                    OutLine += "," & RdTmp("tb2_H02401")
                    OutLine += "," & RdTmp("tb2_H02501")
                    OutLine += "," & RdTmp("tb2_H02601")
                    OutLine += "," & RdTmp("tb3_H09301")
                    OutLine += "," & RdTmp("tb3_H09401")
                    OutLine += "," & RdTmp("tb3_H09501")
                    OutLine += "," & RdTmp("tb3_H09601")
                    OutLine += "," & RdTmp("tb2_H05301")
                    OutLine += "," & RdTmp("tb2_H05401")
                    OutLine += "," & RdTmp("tb2_H05501")
                    OutLine += "," & RdTmp("tb2_H05601")
                    OutLine += "," & RdTmp("tb2_H05701")
                    OutLine += "," & RdTmp("tb2_H05801")
                    OutLine += "," & RdTmp("tb2_H05901")
                    OutLine += "," & RdTmp("tb2_H06001")
                    ' H041 goes here, between H060 and H063, to line up with #041 in the header
                    ' rather than with its place in the SELECT list.
                    OutLine += "," & RdTmp("tb1_H04101")
                    OutLine += "," & RdTmp("tb2_H06301")
                    OutLine += "," & RdTmp("tb2_H06401")
                    OutLine += "," & RdTmp("tb2_H06501")
                    OutLine += "," & RdTmp("tb2_H06601")
                    OutLine += "," & RdTmp("tb3_H11301")
                    OutLine += "," & RdTmp("tb3_H11401")
                    OutLine += "," & RdTmp("tb3_H11501")
                    OutLine += "," & RdTmp("tb3_H11601")

                    ' Start of the A block: the suffix-02 H010 value gets the same quoting, and
                    ' the other 36 fields follow the first block's order.
                    OutLine += "," & If(Not IsDBNull(RdTmp("tb1_H01002")) AndAlso (RdTmp("tb1_H01002")).Length > 0, """" & Replace(CStr(RdTmp("tb1_H01002")), """", """""") & """", "")
                    OutLine += "," & RdTmp("tb1_H01102")
                    OutLine += "," & RdTmp("tb1_H01202")
                    OutLine += "," & RdTmp("tb1_H01302")
                    OutLine += "," & RdTmp("tb1_H01402")
                    OutLine += "," & RdTmp("tb1_H01502")
                    OutLine += "," & RdTmp("tb1_H01602")
                    OutLine += "," & RdTmp("tb1_H01702")
                    OutLine += "," & RdTmp("tb1_H01802")
                    OutLine += "," & RdTmp("tb1_H01902")
                    OutLine += "," & RdTmp("tb1_H02002")
                    OutLine += "," & RdTmp("tb1_H02202")
                    OutLine += "," & RdTmp("tb2_H02302")
                    OutLine += "," & RdTmp("tb2_H02402")
                    OutLine += "," & RdTmp("tb2_H02502")
                    OutLine += "," & RdTmp("tb2_H02602")
                    OutLine += "," & RdTmp("tb3_H09302")
                    OutLine += "," & RdTmp("tb3_H09402")
                    OutLine += "," & RdTmp("tb3_H09502")
                    OutLine += "," & RdTmp("tb3_H09602")
                    OutLine += "," & RdTmp("tb2_H05302")
                    OutLine += "," & RdTmp("tb2_H05402")
                    OutLine += "," & RdTmp("tb2_H05502")
                    OutLine += "," & RdTmp("tb2_H05602")
                    OutLine += "," & RdTmp("tb2_H05702")
                    OutLine += "," & RdTmp("tb2_H05802")
                    OutLine += "," & RdTmp("tb2_H05902")
                    OutLine += "," & RdTmp("tb2_H06002")
                    ' As in the first block, H041 sits between H060 and H063 to match the header's
                    ' A block.
                    OutLine += "," & RdTmp("tb1_H04102")
                    OutLine += "," & RdTmp("tb2_H06302")
                    OutLine += "," & RdTmp("tb2_H06402")
                    OutLine += "," & RdTmp("tb2_H06502")
                    OutLine += "," & RdTmp("tb2_H06602")
                    OutLine += "," & RdTmp("tb3_H11302")
                    OutLine += "," & RdTmp("tb3_H11402")
                    OutLine += "," & RdTmp("tb3_H11502")
                    OutLine += "," & RdTmp("tb3_H11602")

                    ' Start of the B block, built from the suffix-03 columns with the same layout
                    ' and quoting.
                    OutLine += "," & If(Not IsDBNull(RdTmp("tb1_H01003")) AndAlso (RdTmp("tb1_H01003")).Length > 0, """" & Replace(CStr(RdTmp("tb1_H01003")), """", """""") & """", "")
                    OutLine += "," & RdTmp("tb1_H01103")
                    OutLine += "," & RdTmp("tb1_H01203")
                    OutLine += "," & RdTmp("tb1_H01303")
                    OutLine += "," & RdTmp("tb1_H01403")
                    OutLine += "," & RdTmp("tb1_H01503")
                    OutLine += "," & RdTmp("tb1_H01603")
                    OutLine += "," & RdTmp("tb1_H01703")
                    OutLine += "," & RdTmp("tb1_H01803")
                    OutLine += "," & RdTmp("tb1_H01903")
                    OutLine += "," & RdTmp("tb1_H02003")
                    OutLine += "," & RdTmp("tb1_H02203")
                    OutLine += "," & RdTmp("tb2_H02303")
                    OutLine += "," & RdTmp("tb2_H02403")
                    OutLine += "," & RdTmp("tb2_H02503")
                    OutLine += "," & RdTmp("tb2_H02603")
                    OutLine += "," & RdTmp("tb3_H09303")
                    OutLine += "," & RdTmp("tb3_H09403")
                    OutLine += "," & RdTmp("tb3_H09503")
                    OutLine += "," & RdTmp("tb3_H09603")
                    OutLine += "," & RdTmp("tb2_H05303")
                    OutLine += "," & RdTmp("tb2_H05403")
                    OutLine += "," & RdTmp("tb2_H05503")
                    OutLine += "," & RdTmp("tb2_H05603")
                    OutLine += "," & RdTmp("tb2_H05703")
                    OutLine += "," & RdTmp("tb2_H05803")
                    OutLine += "," & RdTmp("tb2_H05903")
                    OutLine += "," & RdTmp("tb2_H06003")
                    OutLine += "," & RdTmp("tb1_H04103")
                    OutLine += "," & RdTmp("tb2_H06303")
                    OutLine += "," & RdTmp("tb2_H06403")
                    OutLine += "," & RdTmp("tb2_H06503")
                    OutLine += "," & RdTmp("tb2_H06603")
                    OutLine += "," & RdTmp("tb3_H11303")
                    OutLine += "," & RdTmp("tb3_H11403")
                    OutLine += "," & RdTmp("tb3_H11503")
                    OutLine += "," & RdTmp("tb3_H11603")

                    ' Start of the C block, built from the suffix-04 columns with the same layout
                    ' and quoting.
                    OutLine += "," & If(Not IsDBNull(RdTmp("tb1_H01004")) AndAlso (RdTmp("tb1_H01004")).Length > 0, """" & Replace(CStr(RdTmp("tb1_H01004")), """", """""") & """", "")
                    OutLine += "," & RdTmp("tb1_H01104")
                    OutLine += "," & RdTmp("tb1_H01204")
                    OutLine += "," & RdTmp("tb1_H01304")
                    OutLine += "," & RdTmp("tb1_H01404")
                    OutLine += "," & RdTmp("tb1_H01504")
                    OutLine += "," & RdTmp("tb1_H01604")
                    OutLine += "," & RdTmp("tb1_H01704")
                    OutLine += "," & RdTmp("tb1_H01804")
                    OutLine += "," & RdTmp("tb1_H01904")
                    OutLine += "," & RdTmp("tb1_H02004")
                    OutLine += "," & RdTmp("tb1_H02204")
                    OutLine += "," & RdTmp("tb2_H02304")
                    OutLine += "," & RdTmp("tb2_H02404")
                    OutLine += "," & RdTmp("tb2_H02504")
                    OutLine += "," & RdTmp("tb2_H02604")
                    OutLine += "," & RdTmp("tb3_H09304")
                    OutLine += "," & RdTmp("tb3_H09404")
                    OutLine += "," & RdTmp("tb3_H09504")
                    OutLine += "," & RdTmp("tb3_H09604")
                    OutLine += "," & RdTmp("tb2_H05304")
                    OutLine += "," & RdTmp("tb2_H05404")
                    OutLine += "," & RdTmp("tb2_H05504")
                    OutLine += "," & RdTmp("tb2_H05604")
                    OutLine += "," & RdTmp("tb2_H05704")
                    OutLine += "," & RdTmp("tb2_H05804")
                    OutLine += "," & RdTmp("tb2_H05904")
                    OutLine += "," & RdTmp("tb2_H06004")
                    OutLine += "," & RdTmp("tb1_H04104")
                    OutLine += "," & RdTmp("tb2_H06304")
                    OutLine += "," & RdTmp("tb2_H06404")
                    OutLine += "," & RdTmp("tb2_H06504")
                    OutLine += "," & RdTmp("tb2_H06604")
                    OutLine += "," & RdTmp("tb3_H11304")
                    OutLine += "," & RdTmp("tb3_H11404")
                    OutLine += "," & RdTmp("tb3_H11504")
                    OutLine += "," & RdTmp("tb3_H11604")

                    OutLine += "," & RdTmp("tb1_H011I")
                    OutLine += "," & RdTmp("tb1_H012I")
                    OutLine += "," & RdTmp("tb1_H013I")
                    OutLine += "," & RdTmp("tb1_H014I")
                    OutLine += "," & RdTmp("tb1_H015I")
                    OutLine += "," & RdTmp("tb1_H016I")
                    OutLine += "," & RdTmp("tb1_H017I")
                    OutLine += "," & RdTmp("tb1_H018I")
                    OutLine += "," & RdTmp("tb1_H019I")
                    OutLine += "," & RdTmp("tb1_H020I")
                    OutLine += "," & RdTmp("tb1_H022I")
                    OutLine += "," & RdTmp("tb2_H023I")
                    OutLine += "," & RdTmp("tb2_H024I")
                    OutLine += "," & RdTmp("tb2_H025I")
                    OutLine += "," & RdTmp("tb2_H026I")
                    OutLine += "," & RdTmp("tb3_H093I")
                    OutLine += "," & RdTmp("tb3_H094I")
                    OutLine += "," & RdTmp("tb3_H095I")
                    OutLine += "," & RdTmp("tb3_H096I")
                    OutLine += "," & RdTmp("tb2_H053I")
                    OutLine += "," & RdTmp("tb2_H054I")
                    OutLine += "," & RdTmp("tb2_H055I")
                    OutLine += "," & RdTmp("tb2_H056I")
                    OutLine += "," & RdTmp("tb2_H057I")
                    OutLine += "," & RdTmp("tb2_H058I")
                    OutLine += "," & RdTmp("tb2_H059I")
                    OutLine += "," & RdTmp("tb2_H060I")
                    OutLine += "," & RdTmp("tb2_H063I")
                    OutLine += "," & RdTmp("tb2_H064I")
                    OutLine += "," & RdTmp("tb2_H065I")
                    OutLine += "," & RdTmp("tb2_H066I")
                    OutLine += "," & RdTmp("tb3_H113I")
                    OutLine += "," & RdTmp("tb3_H114I")
                    OutLine += "," & RdTmp("tb3_H115I")
                    OutLine += "," & RdTmp("tb3_H116I")

                    ' The finished line goes through CNM_CUT before it is written; the field count
                    ' and order built above are what the header row expects.
                    objFS.WriteLine(CNM_CUT(OutLine))
                    ' The count rises only after the line is written, so OUTCNT equals the number
                    ' of data lines in the file.
                    OUTCNT += 1
                End While

            End If

            ' The normal close flushes and releases the writer; clearing fFLG afterwards stops
            ' Finally from closing it a second time.
            objFS.Close()
            fFLG = False

        Catch ex As Exception
            ' Zeroing OUTCNT drives the cleanup in Finally. The exception is rethrown with the
            ' method name in front of its message and the original kept as the inner exception.
            ' Because failures always leave by exception, the method returns True whenever it
            ' returns normally.
            OUTCNT = 0
            Throw New Exception("基21F1CSV出力 " & ex.Message, ex)
        Finally
            ' fFLG is still True here only when the Try was left before the normal close; closing
            ' here releases the file before the delete check that follows.
            If fFLG = True Then
                objFS.Close()
            End If

            ' This also runs after a failure, which sets OUTCNT to 0, so a run that fails leaves
            ' no file, even a partial one, and adds nothing to CHKCNT. Only data rows count, so a
            ' file holding just the header row is deleted and CHKCNT is left unchanged.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then

                ' By this point the writer is closed on every path through the Try, so the delete
                ' acts on a closed file.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is a running total kept outside this method and is not reset here, so
                ' successive exports add up. This branch is also reached, adding 0, when no rows
                ' were written and the file is already gone.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' RdTmp is Nothing when the failure came before ExecuteSql2 returned; otherwise the
            ' reader is released on both the normal path and the failure path.
            If RdTmp IsNot Nothing Then
                RdTmp.Dispose()
            End If
        End Try

        基21F1CSV出力 = True

    End Function

End Class
