Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Exports the rows of 様式23HF04 joined with 様式23HF042 for one year and prefecture to a
    ''' Shift-JIS CSV at pPATH. The file has a header line followed by one line per joined row. It
    ''' writes the same 108-field layout as 基23F4続CSV出力, which reads the 様式23HF04N and 様式23HF042N
    ''' tables instead. The result is True whenever the method returns normally, since any failure
    ''' in the Try is rethrown. As side effects it sets OUTCNT to the number of data rows written
    ''' and adds that count to CHKCNT when the file is kept.
    ''' </summary>
    Public Function 基23F4CSV出力(ByVal g選択 As Integer, ByVal pPATH As String,
                          ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                          ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so Finally can tell whether the query ever returned a reader; it stays
        ' Nothing when the failure happens before ExecuteSql2 returns.
        Dim WW_Reader As System.Data.Odbc.OdbcDataReader = Nothing
        ' The query text is assembled by concatenation, with the year, numbers and mode embedded
        ' as literals rather than passed as command parameters.
        Dim WW_Sql As String = ""
        ' Holds the header first and then each data line in turn; it is reset to an empty string
        ' at the start of every row.
        Dim WW_RW As String = ""
        Dim WW_Checkend As Boolean = False

        '○SQLでデータ取得()
        WW_Sql = "select "
        WW_Sql += " tb1.年度 As tb1_年度"
        WW_Sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        WW_Sql += ",tb1.保険者番号 As tb1_保険者番号"
        ' Each of the four groups, suffixes 01 to 04, has one text column H010nn, ten tb1 columns
        ' H091nn to H100nn and ten tb2 columns H131nn to H140nn, 21 in all; four groups give 84
        ' columns, and the row loop emits them in this same order.
        WW_Sql += ",tb1.H01001 As tb1_H01001"
        WW_Sql += ",tb1.H09101 As tb1_H09101"
        WW_Sql += ",tb1.H09201 As tb1_H09201"
        WW_Sql += ",tb1.H09301 As tb1_H09301"
        WW_Sql += ",tb1.H09401 As tb1_H09401"
        WW_Sql += ",tb1.H09501 As tb1_H09501"
        WW_Sql += ",tb1.H09601 As tb1_H09601"
        WW_Sql += ",tb1.H09701 As tb1_H09701"
        WW_Sql += ",tb1.H09801 As tb1_H09801"
        WW_Sql += ",tb1.H09901 As tb1_H09901"
        WW_Sql += ",tb1.H10001 As tb1_H10001"
        WW_Sql += ",tb2.H13101 As tb2_H13101"
        WW_Sql += ",tb2.H13201 As tb2_H13201"
        WW_Sql += ",tb2.H13301 As tb2_H13301"
        WW_Sql += ",tb2.H13401 As tb2_H13401"
        WW_Sql += ",tb2.H13501 As tb2_H13501"
        WW_Sql += ",tb2.H13601 As tb2_H13601"
        WW_Sql += ",tb2.H13701 As tb2_H13701"
        WW_Sql += ",tb2.H13801 As tb2_H13801"
        WW_Sql += ",tb2.H13901 As tb2_H13901"
        WW_Sql += ",tb2.H14001 As tb2_H14001"
        WW_Sql += ",tb1.H01002 As tb1_H01002"
        WW_Sql += ",tb1.H09102 As tb1_H09102"
        WW_Sql += ",tb1.H09202 As tb1_H09202"
        WW_Sql += ",tb1.H09302 As tb1_H09302"
        WW_Sql += ",tb1.H09402 As tb1_H09402"
        WW_Sql += ",tb1.H09502 As tb1_H09502"
        WW_Sql += ",tb1.H09602 As tb1_H09602"
        WW_Sql += ",tb1.H09702 As tb1_H09702"
        WW_Sql += ",tb1.H09802 As tb1_H09802"
        WW_Sql += ",tb1.H09902 As tb1_H09902"
        WW_Sql += ",tb1.H10002 As tb1_H10002"
        WW_Sql += ",tb2.H13102 As tb2_H13102"
        WW_Sql += ",tb2.H13202 As tb2_H13202"
        WW_Sql += ",tb2.H13302 As tb2_H13302"
        WW_Sql += ",tb2.H13402 As tb2_H13402"
        WW_Sql += ",tb2.H13502 As tb2_H13502"
        WW_Sql += ",tb2.H13602 As tb2_H13602"
        WW_Sql += ",tb2.H13702 As tb2_H13702"
        WW_Sql += ",tb2.H13802 As tb2_H13802"
        WW_Sql += ",tb2.H13902 As tb2_H13902"
        WW_Sql += ",tb2.H14002 As tb2_H14002"
        WW_Sql += ",tb1.H01003 As tb1_H01003"
        WW_Sql += ",tb1.H09103 As tb1_H09103"
        WW_Sql += ",tb1.H09203 As tb1_H09203"
        WW_Sql += ",tb1.H09303 As tb1_H09303"
        WW_Sql += ",tb1.H09403 As tb1_H09403"
        WW_Sql += ",tb1.H09503 As tb1_H09503"
        WW_Sql += ",tb1.H09603 As tb1_H09603"
        WW_Sql += ",tb1.H09703 As tb1_H09703"
        WW_Sql += ",tb1.H09803 As tb1_H09803"
        WW_Sql += ",tb1.H09903 As tb1_H09903"
        WW_Sql += ",tb1.H10003 As tb1_H10003"
        WW_Sql += ",tb2.H13103 As tb2_H13103"
        WW_Sql += ",tb2.H13203 As tb2_H13203"
        WW_Sql += ",tb2.H13303 As tb2_H13303"
        WW_Sql += ",tb2.H13403 As tb2_H13403"
        WW_Sql += ",tb2.H13503 As tb2_H13503"
        WW_Sql += ",tb2.H13603 As tb2_H13603"
        WW_Sql += ",tb2.H13703 As tb2_H13703"
        WW_Sql += ",tb2.H13803 As tb2_H13803"
        WW_Sql += ",tb2.H13903 As tb2_H13903"
        WW_Sql += ",tb2.H14003 As tb2_H14003"
        WW_Sql += ",tb1.H01004 As tb1_H01004"
        WW_Sql += ",tb1.H09104 As tb1_H09104"
        WW_Sql += ",tb1.H09204 As tb1_H09204"
        WW_Sql += ",tb1.H09304 As tb1_H09304"
        WW_Sql += ",tb1.H09404 As tb1_H09404"
        WW_Sql += ",tb1.H09504 As tb1_H09504"
        WW_Sql += ",tb1.H09604 As tb1_H09604"
        WW_Sql += ",tb1.H09704 As tb1_H09704"
        WW_Sql += ",tb1.H09804 As tb1_H09804"
        WW_Sql += ",tb1.H09904 As tb1_H09904"
        WW_Sql += ",tb1.H10004 As tb1_H10004"
        WW_Sql += ",tb2.H13104 As tb2_H13104"
        WW_Sql += ",tb2.H13204 As tb2_H13204"
        WW_Sql += ",tb2.H13304 As tb2_H13304"
        WW_Sql += ",tb2.H13404 As tb2_H13404"
        WW_Sql += ",tb2.H13504 As tb2_H13504"
        WW_Sql += ",tb2.H13604 As tb2_H13604"
        WW_Sql += ",tb2.H13704 As tb2_H13704"
        WW_Sql += ",tb2.H13804 As tb2_H13804"
        WW_Sql += ",tb2.H13904 As tb2_H13904"
        WW_Sql += ",tb2.H14004 As tb2_H14004"
        WW_Sql += ",tb1.H091I As tb1_H091I"
        WW_Sql += ",tb1.H092I As tb1_H092I"
        WW_Sql += ",tb1.H093I As tb1_H093I"
        WW_Sql += ",tb1.H094I As tb1_H094I"
        WW_Sql += ",tb1.H095I As tb1_H095I"
        WW_Sql += ",tb1.H096I As tb1_H096I"
        WW_Sql += ",tb1.H097I As tb1_H097I"
        WW_Sql += ",tb1.H098I As tb1_H098I"
        WW_Sql += ",tb1.H099I As tb1_H099I"
        WW_Sql += ",tb1.H100I As tb1_H100I"
        WW_Sql += ",tb2.H131I As tb2_H131I"
        WW_Sql += ",tb2.H132I As tb2_H132I"
        WW_Sql += ",tb2.H133I As tb2_H133I"
        WW_Sql += ",tb2.H134I As tb2_H134I"
        WW_Sql += ",tb2.H135I As tb2_H135I"
        WW_Sql += ",tb2.H136I As tb2_H136I"
        WW_Sql += ",tb2.H137I As tb2_H137I"
        WW_Sql += ",tb2.H138I As tb2_H138I"
        WW_Sql += ",tb2.H139I As tb2_H139I"
        WW_Sql += ",tb2.H140I As tb2_H140I"
        ' tb1 supplies the text and H091 to H100 columns and tb2 the H131 to H140 columns; the
        ' year, prefecture and insurer number tie one row of each together.
        WW_Sql += " from 様式23HF04 As tb1 "
        ' Because this is an inner join, an insurer missing from either form table is not exported
        ' at all.
        WW_Sql += " inner join 様式23HF042 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' Single quotes are doubled so the year stays inside its string literal.
        WW_Sql += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns text into a number, so only a numeric literal reaches the SQL. For example,
        ' "13" becomes 13, "12abc" becomes 12, and non-numeric text becomes 0.
        WW_Sql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL as a literal, so the server picks the branch. 0 filters to
        ' the single insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and 1 to insurers whose master SEL is 1. Any other value
        ' matches no rows, and the header-only file is then deleted.
        WW_Sql += "   and   ((" & g選択 & "=0"
        ' In mode 0 the insurer number passes through Val like the prefecture, so "abc" becomes 0
        ' and the filter then matches only insurer 0.
        WW_Sql += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" '検索条件の保険者にてデータ抽出()
        ' With g選択 = 1 the text reads "(1=0 and ...) or (1=1 and ...)", so only this second branch
        ' can be true for a row.
        WW_Sql += "  or  (" & g選択 & "=1 and"                    '検索条件の保険者選択にてデータ抽出()
        ' In mode 1, an insurer with no master row gives NULL, which never equals 1, so it is
        ' skipped. The subquery must yield at most one row per TCD/HCD pair.
        WW_Sql += "   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号"
        ' The two closing parentheses end the mode-1 branch and the outer group, so the or stays
        ' bound inside the and-chain of the WHERE clause.
        WW_Sql += "   and   HCD=tb1.保険者番号)=1)) "
        ' The sort by year, prefecture and insurer fixes the row order of the file.
        WW_Sql += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F4CSV出力 = False
        '○ファイル書き込み(Shift JIS･･･C#はデフォルトがUTF-8の為)
        Dim WW_SHIFT_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Code page 932 is Shift-JIS. Passing False overwrites any existing file. The writer opens
        ' before Try, so a failure to open propagates unwrapped and the Finally block does not
        ' run.
        Dim WW_FILEsw As New System.IO.StreamWriter(pPATH, False, WW_SHIFT_JIS)
        ' The flag marks the writer as still open. It is cleared only after the normal Close, so
        ' Finally closes the writer only on the exception path.
        WW_Checkend = True
        ' Everything from the header onward runs inside Try, so any failure while querying or
        ' writing reaches Catch and then the cleanup in Finally.
        Try
            WW_RW = ""
            WW_RW += """年度"""
            WW_RW += ",""都道府県番号"""
            WW_RW += ",""市町村番号"""
            WW_RW += ",""市町村名"""
            WW_RW += ",""#090"""
            WW_RW += ",""#091"""
            WW_RW += ",""#092"""
            WW_RW += ",""#093"""
            WW_RW += ",""#094"""
            WW_RW += ",""#095"""
            WW_RW += ",""#096"""
            WW_RW += ",""#097"""
            WW_RW += ",""#098"""
            WW_RW += ",""#099"""
            WW_RW += ",""#100"""
            WW_RW += ",""#131"""
            WW_RW += ",""#132"""
            WW_RW += ",""#133"""
            WW_RW += ",""#134"""
            WW_RW += ",""#135"""
            WW_RW += ",""#136"""
            WW_RW += ",""#137"""
            WW_RW += ",""#138"""
            WW_RW += ",""#139"""
            WW_RW += ",""#140"""
            WW_RW += ",""#090A"""
            WW_RW += ",""#091A"""
            WW_RW += ",""#092A"""
            WW_RW += ",""#093A"""
            WW_RW += ",""#094A"""
            WW_RW += ",""#095A"""
            WW_RW += ",""#096A"""
            WW_RW += ",""#097A"""
            WW_RW += ",""#098A"""
            WW_RW += ",""#099A"""
            WW_RW += ",""#100A"""
            WW_RW += ",""#131A"""
            WW_RW += ",""#132A"""
            WW_RW += ",""#133A"""
            WW_RW += ",""#134A"""
            WW_RW += ",""#135A"""
            WW_RW += ",""#136A"""
            WW_RW += ",""#137A"""
            WW_RW += ",""#138A"""
            WW_RW += ",""#139A"""
            WW_RW += ",""#140A"""
            WW_RW += ",""#090B"""
            WW_RW += ",""#091B"""
            WW_RW += ",""#092B"""
            WW_RW += ",""#093B"""
            WW_RW += ",""#094B"""
            WW_RW += ",""#095B"""
            WW_RW += ",""#096B"""
            WW_RW += ",""#097B"""
            WW_RW += ",""#098B"""
            WW_RW += ",""#099B"""
            WW_RW += ",""#100B"""
            WW_RW += ",""#131B"""
            WW_RW += ",""#132B"""
            WW_RW += ",""#133B"""
            WW_RW += ",""#134B"""
            WW_RW += ",""#135B"""
            WW_RW += ",""#136B"""
            WW_RW += ",""#137B"""
            WW_RW += ",""#138B"""
            WW_RW += ",""#139B"""
            WW_RW += ",""#140B"""
            WW_RW += ",""#090C"""
            WW_RW += ",""#091C"""
            WW_RW += ",""#092C"""
            WW_RW += ",""#093C"""
            WW_RW += ",""#094C"""
            WW_RW += ",""#095C"""
            WW_RW += ",""#096C"""
            WW_RW += ",""#097C"""
            WW_RW += ",""#098C"""
            WW_RW += ",""#099C"""
            WW_RW += ",""#100C"""
            WW_RW += ",""#131C"""
            WW_RW += ",""#132C"""
            WW_RW += ",""#133C"""
            WW_RW += ",""#134C"""
            WW_RW += ",""#135C"""
            WW_RW += ",""#136C"""
            WW_RW += ",""#137C"""
            WW_RW += ",""#138C"""
            WW_RW += ",""#139C"""
            WW_RW += ",""#140C"""
            WW_RW += ",""#091I"""
            WW_RW += ",""#092I"""
            WW_RW += ",""#093I"""
            WW_RW += ",""#094I"""
            WW_RW += ",""#095I"""
            WW_RW += ",""#096I"""
            WW_RW += ",""#097I"""
            WW_RW += ",""#098I"""
            WW_RW += ",""#099I"""
            WW_RW += ",""#100I"""
            WW_RW += ",""#131I"""
            WW_RW += ",""#132I"""
            WW_RW += ",""#133I"""
            WW_RW += ",""#134I"""
            WW_RW += ",""#135I"""
            WW_RW += ",""#136I"""
            WW_RW += ",""#137I"""
            WW_RW += ",""#138I"""
            WW_RW += ",""#139I"""
            WW_RW += ",""#140I"""
            ' The header is written before the query runs, so even an empty result leaves a
            ' one-line file, which Finally then deletes.
            WW_FILEsw.WriteLine(WW_RW)
            ' OUTCNT is reset before the query, so the zero test in Finally reflects this export
            ' alone.
            OUTCNT = 0
            ' The returned reader is read forward once, row by row, in the order set by the ORDER
            ' BY.
            WW_Reader = DBC.ExecuteSql2(WW_Sql)
            ' When HasRows is False the loop is skipped and OUTCNT stays 0, which is what triggers
            ' the delete in Finally.
            If WW_Reader.HasRows = True Then                        'レコード有り…
                While WW_Reader.Read = True                         'レコード読込(１行)
                    Dim dt As Date = WW_Reader("tb1_年度")
                    WW_RW = ""
                    ' Of the three key fields only this one is quoted; GetWareki2 receives the raw
                    ' 年度 value with the format "ggJJ年度", and its result is wrapped in double
                    ' quotes.
                    WW_RW = WW_RW & """" & GetWareki2(WW_Reader("tb1_年度"), "ggJJ年度") & """"
                    ' Val(...).ToString("00") pads to two digits, so 1 becomes "01". A wider value
                    ' keeps all its digits, for example 123 stays "123".
                    WW_RW = WW_RW & "," & Val(WW_Reader("tb1_都道府県番号")).ToString("00")
                    ' Three-digit padding works the same way: 7 becomes "007" and 1234 stays
                    ' "1234".
                    WW_RW = WW_RW & "," & Val(WW_Reader("tb1_保険者番号")).ToString("000")
                    ' The insurer name is looked up per row with the same TCD/HCD key as the join,
                    ' and then wrapped in quotes.
                    WW_RW = WW_RW & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & WW_Reader("tb1_都道府県番号") & " AND " & "HCD" & "=" & WW_Reader("tb1_保険者番号")) & """"
                    ' The text column is quoted only when it is non-NULL and non-empty. Otherwise
                    ' the field stays empty with no quotes. The same rule applies to H01002 to
                    ' H01004.
                    WW_RW = WW_RW & "," & If(Not IsDBNull(WW_Reader("tb1_H01001")) AndAlso WW_Reader("tb1_H01001").Length > 0, """" & Replace(CStr(WW_Reader("tb1_H01001")), """", """""") & """", "")
                    ' Measures are appended unquoted and unformatted, so each value's own string
                    ' conversion decides the text. A DBNull value concatenates as an empty string,
                    ' so the field count stays at 108.
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09101")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09201")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09301")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09401")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09501")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09601")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09701")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09801")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09901")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H10001")
                    ' From here the ten values come from the joined 様式23HF042 row and fall under
                    ' the #131 to #140 headers of the same group.
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13101")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13201")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13301")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13401")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13501")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13601")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13701")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13801")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13901")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H14001")
                    ' Embedded double quotes are doubled before wrapping, so a value a"b is
                    ' written as "a""b" and stays one CSV field; this second group lines up with
                    ' the A headers.
                    WW_RW = WW_RW & "," & If(Not IsDBNull(WW_Reader("tb1_H01002")) AndAlso WW_Reader("tb1_H01002").Length > 0, """" & Replace(CStr(WW_Reader("tb1_H01002")), """", """""") & """", "")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09102")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09202")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09302")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09402")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09502")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09602")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09702")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09802")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09902")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H10002")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13102")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13202")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13302")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13402")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13502")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13602")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13702")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13802")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13902")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H14002")
                    ' The third group lines up with the B headers.
                    WW_RW = WW_RW & "," & If(Not IsDBNull(WW_Reader("tb1_H01003")) AndAlso WW_Reader("tb1_H01003").Length > 0, """" & Replace(CStr(WW_Reader("tb1_H01003")), """", """""") & """", "")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09103")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09203")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09303")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09403")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09503")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09603")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09703")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09803")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09903")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H10003")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13103")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13203")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13303")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13403")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13503")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13603")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13703")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13803")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13903")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H14003")
                    ' The fourth group lines up with the C headers.
                    WW_RW = WW_RW & "," & If(Not IsDBNull(WW_Reader("tb1_H01004")) AndAlso WW_Reader("tb1_H01004").Length > 0, """" & Replace(CStr(WW_Reader("tb1_H01004")), """", """""") & """", "")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09104")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09204")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09304")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09404")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09504")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09604")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09704")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09804")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H09904")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H10004")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13104")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13204")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13304")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13404")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13504")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13604")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13704")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13804")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H13904")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H14004")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H091I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H092I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H093I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H094I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H095I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H096I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H097I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H098I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H099I")
                    WW_RW = WW_RW & "," & WW_Reader("tb1_H100I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H131I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H132I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H133I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H134I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H135I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H136I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H137I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H138I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H139I")
                    WW_RW = WW_RW & "," & WW_Reader("tb2_H140I")
                    ' Data lines pass through CNM_CUT before writing, while the header line is
                    ' written exactly as built.
                    WW_FILEsw.WriteLine(CNM_CUT(WW_RW))
                    ' This counts data rows only. The header line is not included.
                    OUTCNT += 1
                End While
            End If
            ' Closing here on the success path flushes the file before Finally inspects it;
            ' Finally may delete the file, and the handle has to be released first.
            WW_FILEsw.Close()
            WW_Checkend = False

        Catch ex As Exception
            ' The message is prefixed with the method name, and the original is kept as the inner
            ' exception. Callers never see False; failure arrives only as an exception.
            OUTCNT = 0
            ' Finally still runs before this exception leaves the method, so the writer is closed,
            ' the file removed and the reader disposed first.
            Throw New Exception("基23F4CSV出力 " & ex.Message, ex)

        Finally
            ' True only when the normal Close was never reached, so the writer is closed exactly
            ' once on either path.
            If WW_Checkend Then
                WW_FILEsw.Close()
            End If
            ' This also runs after an exception. A file with only the header (OUTCNT = 0) is
            ' deleted. A failure sets OUTCNT to 0 in Catch, so a file with some rows written before
            ' it is deleted too and nothing is added to CHKCNT. When no file exists, 0 is added.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                ' This method never resets CHKCNT, so it keeps a running total across successive
                ' calls.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file work on both the success and failure paths.
            If WW_Reader IsNot Nothing Then
                WW_Reader.Dispose()
            End If

        End Try

        基23F4CSV出力 = True

    End Function

End Class
