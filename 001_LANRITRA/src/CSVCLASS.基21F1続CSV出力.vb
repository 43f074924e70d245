Imports System.IO

Partial Public Class CSVCLASS
    ''' <summary>
    ''' Exports one fiscal year of the three 様式21HF1x tables to the CSV at pPATH, with one header
    ''' row and one line per insurer. g選択 0 exports the single insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ; g選択 1 exports
    ''' every insurer in the prefecture whose 保険者マスタ.SEL is 1. Any other g選択 matches no row, so the
    ''' file is deleted. Errors are rethrown, so whenever this returns, it returns True, even when
    ''' no rows were written.
    ''' </summary>
    Public Function 基21F1続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so the Finally can tell whether the query ever ran, and disposes the
        ' reader only when one exists. It is assigned once, from DBC.ExecuteSql2, inside the Try,
        ' after the header has already been written.
        Dim sREADER As Odbc.OdbcDataReader = Nothing

        ' The whole statement is built as one plain string and sent as it is. No parameters are
        ' used, so every filter value further down is spliced straight into the SQL text.
        Dim SQL As String = ""
        Dim 年度 As Date
        ' Holds one CSV line at a time. It is cleared at the start of each row and then grown
        ' field by field, in exactly the order of the header labels, before being written.
        Dim strOUT As String = ""

        ' False until the writer has been created, and set False again right after the normal
        ' Close. So it is True exactly while the Finally would still have to close the file
        ' itself.
        Dim blnOpenFlg As Boolean = False

        ' Worked example of the finished filter: with g選択 1, prefecture "13" and insurer "5", the
        ' WHERE reads "tb1.都道府県番号=13 and ((1=0 and tb1.保険者番号=5) or (1=1 and (select SEL ...)=1))".
        ' The insurer argument is then ignored and only the master flag decides. With g選択 0 the
        ' second branch becomes 0=1, so only insurer 5 can match. An insurer with no 保険者マスタ row
        ' gives a null subquery result, which never equals 1, so it is left out under g選択 1.
        SQL = ""
        ' Every column gets a tbN_ alias because the three tables share the key column names. The
        ' reader looks values up by alias, so the order of this list does not affect the CSV; only
        ' the order of the appends below does.
        SQL = SQL & "select "
        ' Only tb1's key columns are selected. The joins force tb2 and tb3 to the same year,
        ' prefecture and insurer, so their copies would be identical. tb1_年度, tb1_都道府県番号 and
        ' tb1_保険者番号 feed three of the four leading CSV fields, and the fourth is looked up from
        ' them.
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' The ..01 block follows a fixed sequence: tb1 H010 to H020 and H022, tb2 H023 to H026,
        ' tb3 H093 to H096, tb1 H041, tb2 H053 to H060 and H063 to H066, then tb3 H113 to H116.
        ' That makes 37 columns. The ..02, ..03 and ..04 blocks repeat the same 37 names with
        ' their own suffix.
        SQL = SQL & ",tb1.H01001 As tb1_H01001"
        SQL = SQL & ",tb1.H01101 As tb1_H01101"
        SQL = SQL & ",tb1.H01201 As tb1_H01201"
        SQL = SQL & ",tb1.H01301 As tb1_H01301"
        SQL = SQL & ",tb1.H01401 As tb1_H01401"
        SQL = SQL & ",tb1.H01501 As tb1_H01501"
        SQL = SQL & ",tb1.H01601 As tb1_H01601"
        SQL = SQL & ",tb1.H01701 As tb1_H01701"
        SQL = SQL & ",tb1.H01801 As tb1_H01801"
        SQL = SQL & ",tb1.H01901 As tb1_H01901"
        SQL = SQL & ",tb1.H02001 As tb1_H02001"
        ' No block has an H021 column; the sequence jumps from H020 to H022. The header labels and
        ' the row appends skip 21 in the same way, so the three lists stay aligned.
        SQL = SQL & ",tb1.H02201 As tb1_H02201"
        ' From H023 on, the values come from tb2 (様式21HF12N), so the alias prefix changes. The
        ' alias must match what the row code asks the reader for, or the lookup by name fails at
        ' run time.
        SQL = SQL & ",tb2.H02301 As tb2_H02301"
        SQL = SQL & ",tb2.H02401 As tb2_H02401"
        SQL = SQL & ",tb2.H02501 As tb2_H02501"
        SQL = SQL & ",tb2.H02601 As tb2_H02601"
        ' H093 to H096 come from tb3 (様式21HF13N). In every group of the CSV they are placed before
        ' H053, even though their numbers are higher.
        SQL = SQL & ",tb3.H09301 As tb3_H09301"
        SQL = SQL & ",tb3.H09401 As tb3_H09401"
        SQL = SQL & ",tb3.H09501 As tb3_H09501"
        SQL = SQL & ",tb3.H09601 As tb3_H09601"
        ' H041 belongs to tb1, unlike its tb2 neighbours, so the prefix switches back to tb1_ for
        ' this single column in each of the four numbered blocks.
        SQL = SQL & ",tb1.H04101 As tb1_H04101"
        SQL = SQL & ",tb2.H05301 As tb2_H05301"
        SQL = SQL & ",tb2.H05401 As tb2_H05401"
        SQL = SQL & ",tb2.H05501 As tb2_H05501"
        SQL = SQL & ",tb2.H05601 As tb2_H05601"
        SQL = SQL & ",tb2.H05701 As tb2_H05701"
        SQL = SQL & ",tb2.H05801 As tb2_H05801"
        SQL = SQL & ",tb2.H05901 As tb2_H05901"
        SQL = SQL & ",tb2.H06001 As tb2_H06001"
        SQL = SQL & ",tb2.H06301 As tb2_H06301"
        SQL = SQL & ",tb2.H06401 As tb2_H06401"
        SQL = SQL & ",tb2.H06501 As tb2_H06501"
        SQL = SQL & ",tb2.H06601 As tb2_H06601"
        ' tb3 supplies H113 to H116, which close the ..01 block at 37 columns.
        SQL = SQL & ",tb3.H11301 As tb3_H11301"
        SQL = SQL & ",tb3.H11401 As tb3_H11401"
        SQL = SQL & ",tb3.H11501 As tb3_H11501"
        SQL = SQL & ",tb3.H11601 As tb3_H11601"
        ' The ..02 block starts here and mirrors the ..01 block column for column. A column added
        ' to one group has to be added to all four blocks, to the four header groups and to the
        ' four row groups, or the field counts of the header and the data lines drift apart.
        SQL = SQL & ",tb1.H01002 As tb1_H01002"
        SQL = SQL & ",tb1.H01102 As tb1_H01102"
        SQL = SQL & ",tb1.H01202 As tb1_H01202"
        SQL = SQL & ",tb1.H01302 As tb1_H01302"
        SQL = SQL & ",tb1.H01402 As tb1_H01402"
        SQL = SQL & ",tb1.H01502 As tb1_H01502"
        SQL = SQL & ",tb1.H01602 As tb1_H01602"
        SQL = SQL & ",tb1.H01702 As tb1_H01702"
        SQL = SQL & ",tb1.H01802 As tb1_H01802"
        SQL = SQL & ",tb1.H01902 As tb1_H01902"
        SQL = SQL & ",tb1.H02002 As tb1_H02002"
        SQL = SQL & ",tb1.H02202 As tb1_H02202"
        SQL = SQL & ",tb2.H02302 As tb2_H02302"
        SQL = SQL & ",tb2.H02402 As tb2_H02402"
        SQL = SQL & ",tb2.H02502 As tb2_H02502"
        SQL = SQL & ",tb2.H02602 As tb2_H02602"
        SQL = SQL & ",tb3.H09302 As tb3_H09302"
        SQL = SQL & ",tb3.H09402 As tb3_H09402"
        SQL = SQL & ",tb3.H09502 As tb3_H09502"
        SQL = SQL & ",tb3.H09602 As tb3_H09602"
        SQL = SQL & ",tb1.H04102 As tb1_H04102"
        SQL = SQL & ",tb2.H05302 As tb2_H05302"
        SQL = SQL & ",tb2.H05402 As tb2_H05402"
        SQL = SQL & ",tb2.H05502 As tb2_H05502"
        SQL = SQL & ",tb2.H05602 As tb2_H05602"
        SQL = SQL & ",tb2.H05702 As tb2_H05702"
        SQL = SQL & ",tb2.H05802 As tb2_H05802"
        SQL = SQL & ",tb2.H05902 As tb2_H05902"
        SQL = SQL & ",tb2.H06002 As tb2_H06002"
        SQL = SQL & ",tb2.H06302 As tb2_H06302"
        SQL = SQL & ",tb2.H06402 As tb2_H06402"
        SQL = SQL & ",tb2.H06502 As tb2_H06502"
        SQL = SQL & ",tb2.H06602 As tb2_H06602"
        SQL = SQL & ",tb3.H11302 As tb3_H11302"
        SQL = SQL & ",tb3.H11402 As tb3_H11402"
        SQL = SQL & ",tb3.H11502 As tb3_H11502"
        SQL = SQL & ",tb3.H11602 As tb3_H11602"
        ' The ..03 block uses the same 37 names and feeds the B header group.
        SQL = SQL & ",tb1.H01003 As tb1_H01003"
        SQL = SQL & ",tb1.H01103 As tb1_H01103"
        SQL = SQL & ",tb1.H01203 As tb1_H01203"
        SQL = SQL & ",tb1.H01303 As tb1_H01303"
        SQL = SQL & ",tb1.H01403 As tb1_H01403"
        SQL = SQL & ",tb1.H01503 As tb1_H01503"
        SQL = SQL & ",tb1.H01603 As tb1_H01603"
        SQL = SQL & ",tb1.H01703 As tb1_H01703"
        SQL = SQL & ",tb1.H01803 As tb1_H01803"
        SQL = SQL & ",tb1.H01903 As tb1_H01903"
        SQL = SQL & ",tb1.H02003 As tb1_H02003"
        SQL = SQL & ",tb1.H02203 As tb1_H02203"
        SQL = SQL & ",tb2.H02303 As tb2_H02303"
        SQL = SQL & ",tb2.H02403 As tb2_H02403"
        SQL = SQL & ",tb2.H02503 As tb2_H02503"
        SQL = SQL & ",tb2.H02603 As tb2_H02603"
        SQL = SQL & ",tb3.H09303 As tb3_H09303"
        SQL = SQL & ",tb3.H09403 As tb3_H09403"
        SQL = SQL & ",tb3.H09503 As tb3_H09503"
        SQL = SQL & ",tb3.H09603 As tb3_H09603"
        SQL = SQL & ",tb1.H04103 As tb1_H04103"
        SQL = SQL & ",tb2.H05303 As tb2_H05303"
        SQL = SQL & ",tb2.H05403 As tb2_H05403"
        SQL = SQL & ",tb2.H05503 As tb2_H05503"
        SQL = SQL & ",tb2.H05603 As tb2_H05603"
        SQL = SQL & ",tb2.H05703 As tb2_H05703"
        SQL = SQL & ",tb2.H05803 As tb2_H05803"
        SQL = SQL & ",tb2.H05903 As tb2_H05903"
        SQL = SQL & ",tb2.H06003 As tb2_H06003"
        SQL = SQL & ",tb2.H06303 As tb2_H06303"
        SQL = SQL & ",tb2.H06403 As tb2_H06403"
        SQL = SQL & ",tb2.H06503 As tb2_H06503"
        SQL = SQL & ",tb2.H06603 As tb2_H06603"
        SQL = SQL & ",tb3.H11303 As tb3_H11303"
        SQL = SQL & ",tb3.H11403 As tb3_H11403"
        SQL = SQL & ",tb3.H11503 As tb3_H11503"
        SQL = SQL & ",tb3.H11603 As tb3_H11603"
        ' The ..04 block uses the same 37 names and feeds the C header group.
        SQL = SQL & ",tb1.H01004 As tb1_H01004"
        SQL = SQL & ",tb1.H01104 As tb1_H01104"
        SQL = SQL & ",tb1.H01204 As tb1_H01204"
        SQL = SQL & ",tb1.H01304 As tb1_H01304"
        SQL = SQL & ",tb1.H01404 As tb1_H01404"
        SQL = SQL & ",tb1.H01504 As tb1_H01504"
        SQL = SQL & ",tb1.H01604 As tb1_H01604"
        SQL = SQL & ",tb1.H01704 As tb1_H01704"
        SQL = SQL & ",tb1.H01804 As tb1_H01804"
        SQL = SQL & ",tb1.H01904 As tb1_H01904"
        SQL = SQL & ",tb1.H02004 As tb1_H02004"
        SQL = SQL & ",tb1.H02204 As tb1_H02204"
        SQL = SQL & ",tb2.H02304 As tb2_H02304"
        SQL = SQL & ",tb2.H02404 As tb2_H02404"
        SQL = SQL & ",tb2.H02504 As tb2_H02504"
        SQL = SQL & ",tb2.H02604 As tb2_H02604"
        SQL = SQL & ",tb3.H09304 As tb3_H09304"
        SQL = SQL & ",tb3.H09404 As tb3_H09404"
        SQL = SQL & ",tb3.H09504 As tb3_H09504"
        SQL = SQL & ",tb3.H09604 As tb3_H09604"
        SQL = SQL & ",tb1.H04104 As tb1_H04104"
        SQL = SQL & ",tb2.H05304 As tb2_H05304"
        SQL = SQL & ",tb2.H05404 As tb2_H05404"
        SQL = SQL & ",tb2.H05504 As tb2_H05504"
        SQL = SQL & ",tb2.H05604 As tb2_H05604"
        SQL = SQL & ",tb2.H05704 As tb2_H05704"
        SQL = SQL & ",tb2.H05804 As tb2_H05804"
        SQL = SQL & ",tb2.H05904 As tb2_H05904"
        SQL = SQL & ",tb2.H06004 As tb2_H06004"
        SQL = SQL & ",tb2.H06304 As tb2_H06304"
        SQL = SQL & ",tb2.H06404 As tb2_H06404"
        SQL = SQL & ",tb2.H06504 As tb2_H06504"
        SQL = SQL & ",tb2.H06604 As tb2_H06604"
        SQL = SQL & ",tb3.H11304 As tb3_H11304"
        SQL = SQL & ",tb3.H11404 As tb3_H11404"
        SQL = SQL & ",tb3.H11504 As tb3_H11504"
        SQL = SQL & ",tb3.H11604 As tb3_H11604"

        SQL = SQL & ",tb1.H011I As tb1_H011I"
        SQL = SQL & ",tb1.H012I As tb1_H012I"
        SQL = SQL & ",tb1.H013I As tb1_H013I"
        SQL = SQL & ",tb1.H014I As tb1_H014I"
        SQL = SQL & ",tb1.H015I As tb1_H015I"
        SQL = SQL & ",tb1.H016I As tb1_H016I"
        SQL = SQL & ",tb1.H017I As tb1_H017I"
        SQL = SQL & ",tb1.H018I As tb1_H018I"
        SQL = SQL & ",tb1.H019I As tb1_H019I"
        SQL = SQL & ",tb1.H020I As tb1_H020I"
        SQL = SQL & ",tb1.H022I As tb1_H022I"
        SQL = SQL & ",tb2.H023I As tb2_H023I"
        SQL = SQL & ",tb2.H024I As tb2_H024I"
        SQL = SQL & ",tb2.H025I As tb2_H025I"
        SQL = SQL & ",tb2.H026I As tb2_H026I"
        SQL = SQL & ",tb3.H093I As tb3_H093I"
        SQL = SQL & ",tb3.H094I As tb3_H094I"
        SQL = SQL & ",tb3.H095I As tb3_H095I"
        SQL = SQL & ",tb3.H096I As tb3_H096I"
        SQL = SQL & ",tb2.H053I As tb2_H053I"
        SQL = SQL & ",tb2.H054I As tb2_H054I"
        SQL = SQL & ",tb2.H055I As tb2_H055I"
        SQL = SQL & ",tb2.H056I As tb2_H056I"
        SQL = SQL & ",tb2.H057I As tb2_H057I"
        SQL = SQL & ",tb2.H058I As tb2_H058I"
        SQL = SQL & ",tb2.H059I As tb2_H059I"
        SQL = SQL & ",tb2.H060I As tb2_H060I"
        SQL = SQL & ",tb2.H063I As tb2_H063I"
        SQL = SQL & ",tb2.H064I As tb2_H064I"
        SQL = SQL & ",tb2.H065I As tb2_H065I"
        SQL = SQL & ",tb2.H066I As tb2_H066I"
        SQL = SQL & ",tb3.H113I As tb3_H113I"
        SQL = SQL & ",tb3.H114I As tb3_H114I"
        SQL = SQL & ",tb3.H115I As tb3_H115I"
        SQL = SQL & ",tb3.H116I As tb3_H116I"

        ' tb1 (様式21HF1N) drives the query. Its year, prefecture and insurer number are what the
        ' WHERE and the ORDER BY test, and both joins hang off it.
        SQL = SQL & " from 様式21HF1N As tb1 "
        ' Inner joins on year, prefecture and insurer number. An insurer is exported only when it
        ' has a row in all three tables for that year; a row missing from any table drops that
        ' insurer silently.
        SQL = SQL & " inner join 様式21HF12N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined to tb1 on the same three keys, not to tb2. Because both joins are inner, a
        ' row survives only when tb1, tb2 and tb3 all have a match.
        SQL = SQL & " inner join 様式21HF13N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"
        ' g選択 is written into the SQL as a literal such as "0=0", so the server picks the branch.
        ' Val turns non-numeric prefecture or insurer text into 0, which normally matches nothing.
        ' The year is quoted, with single quotes doubled.
        SQL = SQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                  & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                  & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' With the year and prefecture fixed by the WHERE clause, this effectively gives
        ' insurer-number order when several insurers are selected.
        SQL = SQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基21F1続CSV出力 = False

        ' Code page 932 is Shift-JIS. False truncates any existing file. The writer is opened
        ' before the Try, so if opening fails the exception leaves without running the Finally,
        ' and nothing is deleted or counted.
        Dim sw As New IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932)) '//True:追加書込　False:上書書込
        ' Tracks whether the Finally still has to close the writer. It stays True if an exception
        ' occurs before the normal Close.
        blnOpenFlg = True

        ' The Try covers the header write, the query and the row loop. Anything that fails in
        ' there reaches the Catch, and the Finally then closes the file and either deletes it or
        ' adds to the count.
        Try
            'CSV行へ書込み
            '//ヘッダー書込
            Dim strHEADER As String = ""
            ' All four leading header labels are quoted. In the data rows only the year and the
            ' name are quoted; the prefecture and insurer numbers are written bare.
            strHEADER = strHEADER & """年度"""
            strHEADER = strHEADER & ",""都道府県番号"""
            strHEADER = strHEADER & ",""市町村番号"""
            strHEADER = strHEADER & ",""市町村名"""
            ' Group suffixes map to the last two digits of the database columns: none is 01, A is
            ' 02, B is 03, C is 04. For example, #015B is H01503.
            strHEADER = strHEADER & ",""#010"""
            ' Each label carries the column's three-digit number, so #011 holds H011xx. The #010
            ' label at the start of every group stands for the one quoted text field in that
            ' group.
            strHEADER = strHEADER & ",""#011"""
            strHEADER = strHEADER & ",""#012"""
            strHEADER = strHEADER & ",""#013"""
            strHEADER = strHEADER & ",""#014"""
            strHEADER = strHEADER & ",""#015"""
            strHEADER = strHEADER & ",""#016"""
            strHEADER = strHEADER & ",""#017"""
            strHEADER = strHEADER & ",""#018"""
            strHEADER = strHEADER & ",""#019"""
            strHEADER = strHEADER & ",""#020"""
            ' #021 is absent here, just as H021 is absent from the SELECT. Inserting it would
            ' shift every later column of the file by one.
            strHEADER = strHEADER & ",""#022"""
            ' #023 to #026 are the tb2 values, and the #093 to #096 labels that follow are the tb3
            ' values.
            strHEADER = strHEADER & ",""#023"""
            strHEADER = strHEADER & ",""#024"""
            strHEADER = strHEADER & ",""#025"""
            strHEADER = strHEADER & ",""#026"""
            strHEADER = strHEADER & ",""#093"""
            strHEADER = strHEADER & ",""#094"""
            strHEADER = strHEADER & ",""#095"""
            strHEADER = strHEADER & ",""#096"""
            ' #053 to #060 are read from tb2. They are followed by #041 and then by #063, with
            ' #061 and #062 never present.
            strHEADER = strHEADER & ",""#053"""
            strHEADER = strHEADER & ",""#054"""
            strHEADER = strHEADER & ",""#055"""
            strHEADER = strHEADER & ",""#056"""
            strHEADER = strHEADER & ",""#057"""
            strHEADER = strHEADER & ",""#058"""
            strHEADER = strHEADER & ",""#059"""
            strHEADER = strHEADER & ",""#060"""
            ' #041 sits between #060 and #063 in every group. The row appends read H041xx at the
            ' same point, even though the SELECT lists it earlier.
            strHEADER = strHEADER & ",""#041"""
            ' After #041, the group closes with tb2 #063 to #066 and tb3 #113 to #116. That ends
            ' the first group at 37 labels, in CSV columns 5 to 41.
            strHEADER = strHEADER & ",""#063"""
            strHEADER = strHEADER & ",""#064"""
            strHEADER = strHEADER & ",""#065"""
            strHEADER = strHEADER & ",""#066"""
            strHEADER = strHEADER & ",""#113"""
            strHEADER = strHEADER & ",""#114"""
            strHEADER = strHEADER & ",""#115"""
            strHEADER = strHEADER & ",""#116"""


            ' Same 37 labels as the first group with suffix A; the data comes from the ..02
            ' columns.
            strHEADER = strHEADER & ",""#010A"""
            ' The A group takes CSV columns 42 to 78, right after the first group's 37 fields.
            strHEADER = strHEADER & ",""#011A"""
            strHEADER = strHEADER & ",""#012A"""
            strHEADER = strHEADER & ",""#013A"""
            strHEADER = strHEADER & ",""#014A"""
            strHEADER = strHEADER & ",""#015A"""
            strHEADER = strHEADER & ",""#016A"""
            strHEADER = strHEADER & ",""#017A"""
            strHEADER = strHEADER & ",""#018A"""
            strHEADER = strHEADER & ",""#019A"""
            strHEADER = strHEADER & ",""#020A"""
            strHEADER = strHEADER & ",""#022A"""
            strHEADER = strHEADER & ",""#023A"""
            strHEADER = strHEADER & ",""#024A"""
            strHEADER = strHEADER & ",""#025A"""
            strHEADER = strHEADER & ",""#026A"""
            strHEADER = strHEADER & ",""#093A"""
            strHEADER = strHEADER & ",""#094A"""
            strHEADER = strHEADER & ",""#095A"""
            strHEADER = strHEADER & ",""#096A"""
            strHEADER = strHEADER & ",""#053A"""
            strHEADER = strHEADER & ",""#054A"""
            strHEADER = strHEADER & ",""#055A"""
            strHEADER = strHEADER & ",""#056A"""
            strHEADER = strHEADER & ",""#057A"""
            strHEADER = strHEADER & ",""#058A"""
            strHEADER = strHEADER & ",""#059A"""
            strHEADER = strHEADER & ",""#060A"""
            strHEADER = strHEADER & ",""#041A"""
            strHEADER = strHEADER & ",""#063A"""
            strHEADER = strHEADER & ",""#064A"""
            strHEADER = strHEADER & ",""#065A"""
            strHEADER = strHEADER & ",""#066A"""
            strHEADER = strHEADER & ",""#113A"""
            strHEADER = strHEADER & ",""#114A"""
            strHEADER = strHEADER & ",""#115A"""
            strHEADER = strHEADER & ",""#116A"""


            ' Suffix B; the data comes from the ..03 columns.
            strHEADER = strHEADER & ",""#010B"""
            ' The B group takes CSV columns 79 to 115.
            strHEADER = strHEADER & ",""#011B"""
            strHEADER = strHEADER & ",""#012B"""
            strHEADER = strHEADER & ",""#013B"""
            strHEADER = strHEADER & ",""#014B"""
            strHEADER = strHEADER & ",""#015B"""
            strHEADER = strHEADER & ",""#016B"""
            strHEADER = strHEADER & ",""#017B"""
            strHEADER = strHEADER & ",""#018B"""
            strHEADER = strHEADER & ",""#019B"""
            strHEADER = strHEADER & ",""#020B"""
            strHEADER = strHEADER & ",""#022B"""
            strHEADER = strHEADER & ",""#023B"""
            strHEADER = strHEADER & ",""#024B"""
            strHEADER = strHEADER & ",""#025B"""
            strHEADER = strHEADER & ",""#026B"""
            strHEADER = strHEADER & ",""#093B"""
            strHEADER = strHEADER & ",""#094B"""
            strHEADER = strHEADER & ",""#095B"""
            strHEADER = strHEADER & ",""#096B"""
            strHEADER = strHEADER & ",""#053B"""
            strHEADER = strHEADER & ",""#054B"""
            strHEADER = strHEADER & ",""#055B"""
            strHEADER = strHEADER & ",""#056B"""
            strHEADER = strHEADER & ",""#057B"""
            strHEADER = strHEADER & ",""#058B"""
            strHEADER = strHEADER & ",""#059B"""
            strHEADER = strHEADER & ",""#060B"""
            strHEADER = strHEADER & ",""#041B"""
            strHEADER = strHEADER & ",""#063B"""
            strHEADER = strHEADER & ",""#064B"""
            strHEADER = strHEADER & ",""#065B"""
            strHEADER = strHEADER & ",""#066B"""
            strHEADER = strHEADER & ",""#113B"""
            strHEADER = strHEADER & ",""#114B"""
            strHEADER = strHEADER & ",""#115B"""
            strHEADER = strHEADER & ",""#116B"""

            ' Suffix C; the data comes from the ..04 columns.
            strHEADER = strHEADER & ",""#010C"""
            ' The C group takes CSV columns 116 to 152.
            strHEADER = strHEADER & ",""#011C"""
            strHEADER = strHEADER & ",""#012C"""
            strHEADER = strHEADER & ",""#013C"""
            strHEADER = strHEADER & ",""#014C"""
            strHEADER = strHEADER & ",""#015C"""
            strHEADER = strHEADER & ",""#016C"""
            strHEADER = strHEADER & ",""#017C"""
            strHEADER = strHEADER & ",""#018C"""
            strHEADER = strHEADER & ",""#019C"""
            strHEADER = strHEADER & ",""#020C"""
            strHEADER = strHEADER & ",""#022C"""
            strHEADER = strHEADER & ",""#023C"""
            strHEADER = strHEADER & ",""#024C"""
            strHEADER = strHEADER & ",""#025C"""
            strHEADER = strHEADER & ",""#026C"""
            strHEADER = strHEADER & ",""#093C"""
            strHEADER = strHEADER & ",""#094C"""
            strHEADER = strHEADER & ",""#095C"""
            strHEADER = strHEADER & ",""#096C"""
            strHEADER = strHEADER & ",""#053C"""
            strHEADER = strHEADER & ",""#054C"""
            strHEADER = strHEADER & ",""#055C"""
            strHEADER = strHEADER & ",""#056C"""
            strHEADER = strHEADER & ",""#057C"""
            strHEADER = strHEADER & ",""#058C"""
            strHEADER = strHEADER & ",""#059C"""
            strHEADER = strHEADER & ",""#060C"""
            strHEADER = strHEADER & ",""#041C"""
            strHEADER = strHEADER & ",""#063C"""
            strHEADER = strHEADER & ",""#064C"""
            strHEADER = strHEADER & ",""#065C"""
            strHEADER = strHEADER & ",""#066C"""
            strHEADER = strHEADER & ",""#113C"""
            strHEADER = strHEADER & ",""#114C"""
            strHEADER = strHEADER & ",""#115C"""
            strHEADER = strHEADER & ",""#116C"""


            strHEADER = strHEADER & ",""#011I"""
            strHEADER = strHEADER & ",""#012I"""
            strHEADER = strHEADER & ",""#013I"""
            strHEADER = strHEADER & ",""#014I"""
            strHEADER = strHEADER & ",""#015I"""
            strHEADER = strHEADER & ",""#016I"""
            strHEADER = strHEADER & ",""#017I"""
            strHEADER = strHEADER & ",""#018I"""
            strHEADER = strHEADER & ",""#019I"""
            strHEADER = strHEADER & ",""#020I"""
            strHEADER = strHEADER & ",""#022I"""
            strHEADER = strHEADER & ",""#023I"""
            strHEADER = strHEADER & ",""#024I"""
            strHEADER = strHEADER & ",""#025I"""
            strHEADER = strHEADER & ",""#026I"""
            strHEADER = strHEADER & ",""#093I"""
            strHEADER = strHEADER & ",""#094I"""
            strHEADER = strHEADER & ",""#095I"""
            strHEADER = strHEADER & ",""#096I"""
            strHEADER = strHEADER & ",""#053I"""
            strHEADER = strHEADER & ",""#054I"""
            strHEADER = strHEADER & ",""#055I"""
            strHEADER = strHEADER & ",""#056I"""
            strHEADER = strHEADER & ",""#057I"""
            strHEADER = strHEADER & ",""#058I"""
            strHEADER = strHEADER & ",""#059I"""
            strHEADER = strHEADER & ",""#060I"""
            strHEADER = strHEADER & ",""#063I"""
            strHEADER = strHEADER & ",""#064I"""
            strHEADER = strHEADER & ",""#065I"""
            strHEADER = strHEADER & ",""#066I"""
            strHEADER = strHEADER & ",""#113I"""
            strHEADER = strHEADER & ",""#114I"""
            strHEADER = strHEADER & ",""#115I"""
            strHEADER = strHEADER & ",""#116I"""


            ' The header is written before the query runs, so a zero-row result still leaves a
            ' header-only file until the Finally removes it.
            sw.WriteLine(strHEADER)

            '//データ書込
            OUTCNT = 0
            ' The reader stays open until the Finally disposes it, including when writing a line
            ' throws.
            sREADER = DBC.ExecuteSql2(SQL)
            ' With no rows only the header has been written; OUTCNT stays 0, so the Finally
            ' deletes the file.
            If sREADER.HasRows Then
                ' Each Read moves to the next joined row and produces exactly one CSV line. The
                ' loop ends when Read returns False after the last row.
                Do While sREADER.Read
                    年度 = sREADER("tb1_年度")
                    ' Clearing here matters: without it, each new line would begin with the
                    ' previous insurer's fields.
                    strOUT = ""
                    ' The year is written quoted and converted by GetWareki2 with the pattern
                    ' ggJJ年度, not as the raw stored value.
                    strOUT = strOUT & """" & GetWareki2(sREADER("tb1_年度"), "ggJJ年度") & """"
                    ' Val returns a Double, and "00" zero-pads to at least two digits, e.g. 1
                    ' becomes "01" and 13 stays "13".
                    strOUT = strOUT & "," & Val(sREADER("tb1_都道府県番号")).ToString("00")
                    ' The insurer number goes into the 市町村番号 column padded to three digits, e.g. 5
                    ' becomes "005".
                    strOUT = strOUT & "," & Val(sREADER("tb1_保険者番号")).ToString("000")
                    ' The name comes from 保険者マスタ.HNM, looked up with a condition built from the
                    ' same prefecture and insurer numbers as this row, and is always quoted.
                    strOUT = strOUT & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & sREADER("tb1_都道府県番号") & " AND " & "HCD" & "=" & sREADER("tb1_保険者番号")) & """"
                    ' H010xx is the only data field in each group that is quoted. A null or
                    ' zero-length value becomes an empty field with no quotes, so the comma count
                    ' stays fixed. All other fields are appended unquoted as they come from the
                    ' reader.
                    strOUT = strOUT & "," & If(Not IsDBNull(sREADER("tb1_H01001")) AndAlso sREADER("tb1_H01001").Length > 0, """" & Replace(CStr(sREADER("tb1_H01001")), """", """""") & """", "")
                    ' From #011 through #116 every field of the first group is appended bare, with
                    ' no quoting and no doubling of quote characters. Each field is in whatever
                    ' string form concatenation gives the reader value.
                    strOUT = strOUT & "," & sREADER("tb1_H01101")
                    strOUT = strOUT & "," & sREADER("tb1_H01201")
                    strOUT = strOUT & "," & sREADER("tb1_H01301")
                    strOUT = strOUT & "," & sREADER("tb1_H01401")
                    strOUT = strOUT & "," & sREADER("tb1_H01501")
                    strOUT = strOUT & "," & sREADER("tb1_H01601")
                    strOUT = strOUT & "," & sREADER("tb1_H01701")
                    strOUT = strOUT & "," & sREADER("tb1_H01801")
                    strOUT = strOUT & "," & sREADER("tb1_H01901")
                    strOUT = strOUT & "," & sREADER("tb1_H02001")
                    strOUT = strOUT & "," & sREADER("tb1_H02201")
                    ' H02301 lands in CSV column 17: four leading fields, #010 to #020 in columns
                    ' 5 to 15, then #022 in column 16.
                    strOUT = strOUT & "," & sREADER("tb2_H02301")
                    strOUT = strOUT & "," & sREADER("tb2_H02401")
                    strOUT = strOUT & "," & sREADER("tb2_H02501")
                    strOUT = strOUT & "," & sREADER("tb2_H02601")
                    ' tb3's H09301 to H09601 fill columns 21 to 24.
                    strOUT = strOUT & "," & sREADER("tb3_H09301")
                    strOUT = strOUT & "," & sREADER("tb3_H09401")
                    strOUT = strOUT & "," & sREADER("tb3_H09501")
                    strOUT = strOUT & "," & sREADER("tb3_H09601")
                    ' tb2's H05301 to H06001 fill columns 25 to 32, which puts tb1's H04101 in
                    ' column 33.
                    strOUT = strOUT & "," & sREADER("tb2_H05301")
                    strOUT = strOUT & "," & sREADER("tb2_H05401")
                    strOUT = strOUT & "," & sREADER("tb2_H05501")
                    strOUT = strOUT & "," & sREADER("tb2_H05601")
                    strOUT = strOUT & "," & sREADER("tb2_H05701")
                    strOUT = strOUT & "," & sREADER("tb2_H05801")
                    strOUT = strOUT & "," & sREADER("tb2_H05901")
                    strOUT = strOUT & "," & sREADER("tb2_H06001")
                    ' H041 is appended after H060, matching #041 in the header.
                    strOUT = strOUT & "," & sREADER("tb1_H04101")
                    ' H06301 to H06601 fill columns 34 to 37, and the tb3 H113 to H116 values that
                    ' follow fill 38 to 41.
                    strOUT = strOUT & "," & sREADER("tb2_H06301")
                    strOUT = strOUT & "," & sREADER("tb2_H06401")
                    strOUT = strOUT & "," & sREADER("tb2_H06501")
                    strOUT = strOUT & "," & sREADER("tb2_H06601")
                    strOUT = strOUT & "," & sREADER("tb3_H11301")
                    strOUT = strOUT & "," & sREADER("tb3_H11401")
                    strOUT = strOUT & "," & sREADER("tb3_H11501")
                    strOUT = strOUT & "," & sREADER("tb3_H11601")
                    ' The A group starts here. Same field order as the first group, with ..02
                    ' columns.
                    strOUT = strOUT & "," & If(Not IsDBNull(sREADER("tb1_H01002")) AndAlso sREADER("tb1_H01002").Length > 0, """" & Replace(CStr(sREADER("tb1_H01002")), """", """""") & """", "")
                    ' The A group's bare fields start at column 43. Its quoted H01002 text sits in
                    ' column 42.
                    strOUT = strOUT & "," & sREADER("tb1_H01102")
                    strOUT = strOUT & "," & sREADER("tb1_H01202")
                    strOUT = strOUT & "," & sREADER("tb1_H01302")
                    strOUT = strOUT & "," & sREADER("tb1_H01402")
                    strOUT = strOUT & "," & sREADER("tb1_H01502")
                    strOUT = strOUT & "," & sREADER("tb1_H01602")
                    strOUT = strOUT & "," & sREADER("tb1_H01702")
                    strOUT = strOUT & "," & sREADER("tb1_H01802")
                    strOUT = strOUT & "," & sREADER("tb1_H01902")
                    strOUT = strOUT & "," & sREADER("tb1_H02002")
                    strOUT = strOUT & "," & sREADER("tb1_H02202")
                    strOUT = strOUT & "," & sREADER("tb2_H02302")
                    strOUT = strOUT & "," & sREADER("tb2_H02402")
                    strOUT = strOUT & "," & sREADER("tb2_H02502")
                    strOUT = strOUT & "," & sREADER("tb2_H02602")
                    strOUT = strOUT & "," & sREADER("tb3_H09302")
                    strOUT = strOUT & "," & sREADER("tb3_H09402")
                    strOUT = strOUT & "," & sREADER("tb3_H09502")
                    strOUT = strOUT & "," & sREADER("tb3_H09602")
                    strOUT = strOUT & "," & sREADER("tb2_H05302")
                    strOUT = strOUT & "," & sREADER("tb2_H05402")
                    strOUT = strOUT & "," & sREADER("tb2_H05502")
                    strOUT = strOUT & "," & sREADER("tb2_H05602")
                    strOUT = strOUT & "," & sREADER("tb2_H05702")
                    strOUT = strOUT & "," & sREADER("tb2_H05802")
                    strOUT = strOUT & "," & sREADER("tb2_H05902")
                    strOUT = strOUT & "," & sREADER("tb2_H06002")
                    ' H04102 is the 29th field of the A group, so it lands in column 41 + 29 = 70.
                    strOUT = strOUT & "," & sREADER("tb1_H04102")
                    strOUT = strOUT & "," & sREADER("tb2_H06302")
                    strOUT = strOUT & "," & sREADER("tb2_H06402")
                    strOUT = strOUT & "," & sREADER("tb2_H06502")
                    strOUT = strOUT & "," & sREADER("tb2_H06602")
                    strOUT = strOUT & "," & sREADER("tb3_H11302")
                    strOUT = strOUT & "," & sREADER("tb3_H11402")
                    strOUT = strOUT & "," & sREADER("tb3_H11502")
                    strOUT = strOUT & "," & sREADER("tb3_H11602")
                    ' The B group, with ..03 columns.
                    strOUT = strOUT & "," & If(Not IsDBNull(sREADER("tb1_H01003")) AndAlso sREADER("tb1_H01003").Length > 0, """" & Replace(CStr(sREADER("tb1_H01003")), """", """""") & """", "")
                    ' The B group's bare fields start at column 80. Its quoted H01003 text sits in
                    ' column 79.
                    strOUT = strOUT & "," & sREADER("tb1_H01103")
                    strOUT = strOUT & "," & sREADER("tb1_H01203")
                    strOUT = strOUT & "," & sREADER("tb1_H01303")
                    strOUT = strOUT & "," & sREADER("tb1_H01403")
                    strOUT = strOUT & "," & sREADER("tb1_H01503")
                    strOUT = strOUT & "," & sREADER("tb1_H01603")
                    strOUT = strOUT & "," & sREADER("tb1_H01703")
                    strOUT = strOUT & "," & sREADER("tb1_H01803")
                    strOUT = strOUT & "," & sREADER("tb1_H01903")
                    strOUT = strOUT & "," & sREADER("tb1_H02003")
                    strOUT = strOUT & "," & sREADER("tb1_H02203")
                    strOUT = strOUT & "," & sREADER("tb2_H02303")
                    strOUT = strOUT & "," & sREADER("tb2_H02403")
                    strOUT = strOUT & "," & sREADER("tb2_H02503")
                    strOUT = strOUT & "," & sREADER("tb2_H02603")
                    strOUT = strOUT & "," & sREADER("tb3_H09303")
                    strOUT = strOUT & "," & sREADER("tb3_H09403")
                    strOUT = strOUT & "," & sREADER("tb3_H09503")
                    strOUT = strOUT & "," & sREADER("tb3_H09603")
                    strOUT = strOUT & "," & sREADER("tb2_H05303")
                    strOUT = strOUT & "," & sREADER("tb2_H05403")
                    strOUT = strOUT & "," & sREADER("tb2_H05503")
                    strOUT = strOUT & "," & sREADER("tb2_H05603")
                    strOUT = strOUT & "," & sREADER("tb2_H05703")
                    strOUT = strOUT & "," & sREADER("tb2_H05803")
                    strOUT = strOUT & "," & sREADER("tb2_H05903")
                    strOUT = strOUT & "," & sREADER("tb2_H06003")
                    ' H04103 lands in column 78 + 29 = 107.
                    strOUT = strOUT & "," & sREADER("tb1_H04103")
                    strOUT = strOUT & "," & sREADER("tb2_H06303")
                    strOUT = strOUT & "," & sREADER("tb2_H06403")
                    strOUT = strOUT & "," & sREADER("tb2_H06503")
                    strOUT = strOUT & "," & sREADER("tb2_H06603")
                    strOUT = strOUT & "," & sREADER("tb3_H11303")
                    strOUT = strOUT & "," & sREADER("tb3_H11403")
                    strOUT = strOUT & "," & sREADER("tb3_H11503")
                    strOUT = strOUT & "," & sREADER("tb3_H11603")
                    ' The C group, with ..04 columns.
                    strOUT = strOUT & "," & If(Not IsDBNull(sREADER("tb1_H01004")) AndAlso sREADER("tb1_H01004").Length > 0, """" & Replace(CStr(sREADER("tb1_H01004")), """", """""") & """", "")
                    ' The C group's bare fields start at column 117. Its quoted H01004 text sits
                    ' in column 116.
                    strOUT = strOUT & "," & sREADER("tb1_H01104")
                    strOUT = strOUT & "," & sREADER("tb1_H01204")
                    strOUT = strOUT & "," & sREADER("tb1_H01304")
                    strOUT = strOUT & "," & sREADER("tb1_H01404")
                    strOUT = strOUT & "," & sREADER("tb1_H01504")
                    strOUT = strOUT & "," & sREADER("tb1_H01604")
                    strOUT = strOUT & "," & sREADER("tb1_H01704")
                    strOUT = strOUT & "," & sREADER("tb1_H01804")
                    strOUT = strOUT & "," & sREADER("tb1_H01904")
                    strOUT = strOUT & "," & sREADER("tb1_H02004")
                    strOUT = strOUT & "," & sREADER("tb1_H02204")
                    strOUT = strOUT & "," & sREADER("tb2_H02304")
                    strOUT = strOUT & "," & sREADER("tb2_H02404")
                    strOUT = strOUT & "," & sREADER("tb2_H02504")
                    strOUT = strOUT & "," & sREADER("tb2_H02604")
                    strOUT = strOUT & "," & sREADER("tb3_H09304")
                    strOUT = strOUT & "," & sREADER("tb3_H09404")
                    strOUT = strOUT & "," & sREADER("tb3_H09504")
                    strOUT = strOUT & "," & sREADER("tb3_H09604")
                    strOUT = strOUT & "," & sREADER("tb2_H05304")
                    strOUT = strOUT & "," & sREADER("tb2_H05404")
                    strOUT = strOUT & "," & sREADER("tb2_H05504")
                    strOUT = strOUT & "," & sREADER("tb2_H05604")
                    strOUT = strOUT & "," & sREADER("tb2_H05704")
                    strOUT = strOUT & "," & sREADER("tb2_H05804")
                    strOUT = strOUT & "," & sREADER("tb2_H05904")
                    strOUT = strOUT & "," & sREADER("tb2_H06004")
                    ' H04104 lands in column 115 + 29 = 144.
                    strOUT = strOUT & "," & sREADER("tb1_H04104")
                    strOUT = strOUT & "," & sREADER("tb2_H06304")
                    strOUT = strOUT & "," & sREADER("tb2_H06404")
                    strOUT = strOUT & "," & sREADER("tb2_H06504")
                    strOUT = strOUT & "," & sREADER("tb2_H06604")
                    strOUT = strOUT & "," & sREADER("tb3_H11304")
                    strOUT = strOUT & "," & sREADER("tb3_H11404")
                    strOUT = strOUT & "," & sREADER("tb3_H11504")
                    strOUT = strOUT & "," & sREADER("tb3_H11604")


                    strOUT = strOUT & "," & sREADER("tb1_H011I")
                    strOUT = strOUT & "," & sREADER("tb1_H012I")
                    strOUT = strOUT & "," & sREADER("tb1_H013I")
                    strOUT = strOUT & "," & sREADER("tb1_H014I")
                    strOUT = strOUT & "," & sREADER("tb1_H015I")
                    strOUT = strOUT & "," & sREADER("tb1_H016I")
                    strOUT = strOUT & "," & sREADER("tb1_H017I")
                    strOUT = strOUT & "," & sREADER("tb1_H018I")
                    strOUT = strOUT & "," & sREADER("tb1_H019I")
                    strOUT = strOUT & "," & sREADER("tb1_H020I")
                    strOUT = strOUT & "," & sREADER("tb1_H022I")
                    ' tb2's H023I lands in column 164, after the eleven tb1 values H011I to H022I
                    ' in columns 153 to 163.
                    strOUT = strOUT & "," & sREADER("tb2_H023I")
                    strOUT = strOUT & "," & sREADER("tb2_H024I")
                    strOUT = strOUT & "," & sREADER("tb2_H025I")
                    strOUT = strOUT & "," & sREADER("tb2_H026I")
                    strOUT = strOUT & "," & sREADER("tb3_H093I")
                    strOUT = strOUT & "," & sREADER("tb3_H094I")
                    strOUT = strOUT & "," & sREADER("tb3_H095I")
                    strOUT = strOUT & "," & sREADER("tb3_H096I")
                    strOUT = strOUT & "," & sREADER("tb2_H053I")
                    strOUT = strOUT & "," & sREADER("tb2_H054I")
                    strOUT = strOUT & "," & sREADER("tb2_H055I")
                    strOUT = strOUT & "," & sREADER("tb2_H056I")
                    strOUT = strOUT & "," & sREADER("tb2_H057I")
                    strOUT = strOUT & "," & sREADER("tb2_H058I")
                    strOUT = strOUT & "," & sREADER("tb2_H059I")
                    strOUT = strOUT & "," & sREADER("tb2_H060I")
                    ' H063I follows H060I directly, with no H041I between them, unlike in the four
                    ' numbered groups.
                    strOUT = strOUT & "," & sREADER("tb2_H063I")
                    strOUT = strOUT & "," & sREADER("tb2_H064I")
                    strOUT = strOUT & "," & sREADER("tb2_H065I")
                    strOUT = strOUT & "," & sREADER("tb2_H066I")
                    strOUT = strOUT & "," & sREADER("tb3_H113I")
                    strOUT = strOUT & "," & sREADER("tb3_H114I")
                    strOUT = strOUT & "," & sREADER("tb3_H115I")
                    ' H116I is field 187, the last on the line, which matches the last header
                    ' label #116I.
                    strOUT = strOUT & "," & sREADER("tb3_H116I")


                    ' The whole line goes through CNM_CUT before writing; the header line does
                    ' not.
                    sw.WriteLine(CNM_CUT(strOUT))
                    ' OUTCNT counts the lines actually written. The Finally decides on delete or
                    ' keep from it.
                    OUTCNT += 1
                Loop
            End If
            ' A normal close flushes the file. Clearing the flag stops the Finally from closing it
            ' a second time.
            sw.Close()
            ' Clearing the flag after the Close keeps the Finally from calling Close on a writer
            ' that is already closed. If Close itself throws, the flag stays True and the Finally
            ' calls Close once more.
            blnOpenFlg = False

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            OUTCNT = 0
            ' The Throw leaves the function with its result still False, but the caller receives
            ' the exception instead of a value. The Finally runs before the exception propagates.
            Throw New Exception("基21F1続CSV出力 " & ex.Message, ex)
        Finally
            ' This close runs only when an exception left the writer open. The file must be closed
            ' before the delete below can remove it.
            If blnOpenFlg Then
                ' Closing here, before the File.Exists check, releases the file handle so that the
                ' Delete that follows can remove the file.
                sw.Close()
            End If
            ' "And" evaluates both sides. The file is deleted whenever no data line was written,
            ' whether the query was empty or it failed. Catch sets OUTCNT to 0, so a partial
            ' file is deleted too.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                ' Removing the file means a caller finds no CSV at pPATH, rather than a
                ' header-only or half-written one, when nothing matched or the export failed.
                IO.File.Delete(pPATH)
            Else
                ' CHKCNT adds up written rows across calls, only from runs that completed.
                CHKCNT += OUTCNT
            End If
            ' sREADER is still Nothing if the exception came before the query ran.
            If sREADER IsNot Nothing Then
                ' The reader is a local of this method and is not handed out, so it is disposed
                ' here, after the file has been closed and either deleted or counted.
                sREADER.Dispose()
            End If
        End Try

        基21F1続CSV出力 = True

    End Function


End Class
