' Exports one CSV file of joined records for a year and prefecture, either for a single insurer or
' for every insurer whose master row has SEL equal to 1. The function builds a SQL string, writes
' a fixed header line, reads rows from DBC.ExecuteSql2 and writes each as one comma-separated line
' through CNM_CUT. It shares OUTCNT and CHKCNT with the rest of the class: OUTCNT is reset and
' counts only the data lines of this call, and CHKCNT has that count added to it when the file is
' kept. A file that ends with no data lines is deleted.
Imports Microsoft.VisualBasic.FileIO.TextFieldParser
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 picks the filter: 0 exports the insurer in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 exports every insurer flagged
    ''' in 保険者マスタ, and any other value matches no row. The function returns True when it reaches its
    ''' end; failures reach the caller as exceptions, not as False.
    ''' </summary>
    Public Function 基23F4続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Starts as Nothing so that Finally can tell whether a reader was ever obtained and must
        ' be disposed.
        Dim RS As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim wLin As String = ""
        ' True only while the writer is open and not yet closed inside Try, so that Finally closes
        ' it exactly once.
        Dim FILOPNF As Boolean = False
        ' Each column gets an alias prefixed with its table alias, and the loop below reads values
        ' by these aliases, so renaming a column means changing both the SQL and the matching
        ' RS.Item call.
        wSql = "select "
        wSql &= " tb1.年度 As tb1_年度"
        wSql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSql &= ",tb1.保険者番号 As tb1_保険者番号"
        wSql &= ",tb1.H01001 As tb1_H01001"
        wSql &= ",tb1.H09101 As tb1_H09101"
        wSql &= ",tb1.H09201 As tb1_H09201"
        wSql &= ",tb1.H09301 As tb1_H09301"
        wSql &= ",tb1.H09401 As tb1_H09401"
        wSql &= ",tb1.H09501 As tb1_H09501"
        wSql &= ",tb1.H09601 As tb1_H09601"
        wSql &= ",tb1.H09701 As tb1_H09701"
        wSql &= ",tb1.H09801 As tb1_H09801"
        wSql &= ",tb1.H09901 As tb1_H09901"
        wSql &= ",tb1.H10001 As tb1_H10001"
        wSql &= ",tb2.H13101 As tb2_H13101"
        wSql &= ",tb2.H13201 As tb2_H13201"
        wSql &= ",tb2.H13301 As tb2_H13301"
        wSql &= ",tb2.H13401 As tb2_H13401"
        wSql &= ",tb2.H13501 As tb2_H13501"
        wSql &= ",tb2.H13601 As tb2_H13601"
        wSql &= ",tb2.H13701 As tb2_H13701"
        wSql &= ",tb2.H13801 As tb2_H13801"
        wSql &= ",tb2.H13901 As tb2_H13901"
        wSql &= ",tb2.H14001 As tb2_H14001"
        wSql &= ",tb1.H01002 As tb1_H01002"
        wSql &= ",tb1.H09102 As tb1_H09102"
        wSql &= ",tb1.H09202 As tb1_H09202"
        wSql &= ",tb1.H09302 As tb1_H09302"
        wSql &= ",tb1.H09402 As tb1_H09402"
        wSql &= ",tb1.H09502 As tb1_H09502"
        wSql &= ",tb1.H09602 As tb1_H09602"
        wSql &= ",tb1.H09702 As tb1_H09702"
        wSql &= ",tb1.H09802 As tb1_H09802"
        wSql &= ",tb1.H09902 As tb1_H09902"
        wSql &= ",tb1.H10002 As tb1_H10002"
        wSql &= ",tb2.H13102 As tb2_H13102"
        wSql &= ",tb2.H13202 As tb2_H13202"
        wSql &= ",tb2.H13302 As tb2_H13302"
        wSql &= ",tb2.H13402 As tb2_H13402"
        wSql &= ",tb2.H13502 As tb2_H13502"
        wSql &= ",tb2.H13602 As tb2_H13602"
        wSql &= ",tb2.H13702 As tb2_H13702"
        wSql &= ",tb2.H13802 As tb2_H13802"
        wSql &= ",tb2.H13902 As tb2_H13902"
        wSql &= ",tb2.H14002 As tb2_H14002"
        wSql &= ",tb1.H01003 As tb1_H01003"
        wSql &= ",tb1.H09103 As tb1_H09103"
        wSql &= ",tb1.H09203 As tb1_H09203"
        wSql &= ",tb1.H09303 As tb1_H09303"
        wSql &= ",tb1.H09403 As tb1_H09403"
        wSql &= ",tb1.H09503 As tb1_H09503"
        wSql &= ",tb1.H09603 As tb1_H09603"
        wSql &= ",tb1.H09703 As tb1_H09703"
        wSql &= ",tb1.H09803 As tb1_H09803"
        wSql &= ",tb1.H09903 As tb1_H09903"
        wSql &= ",tb1.H10003 As tb1_H10003"
        wSql &= ",tb2.H13103 As tb2_H13103"
        wSql &= ",tb2.H13203 As tb2_H13203"
        wSql &= ",tb2.H13303 As tb2_H13303"
        wSql &= ",tb2.H13403 As tb2_H13403"
        wSql &= ",tb2.H13503 As tb2_H13503"
        wSql &= ",tb2.H13603 As tb2_H13603"
        wSql &= ",tb2.H13703 As tb2_H13703"
        wSql &= ",tb2.H13803 As tb2_H13803"
        wSql &= ",tb2.H13903 As tb2_H13903"
        wSql &= ",tb2.H14003 As tb2_H14003"
        wSql &= ",tb1.H01004 As tb1_H01004"
        wSql &= ",tb1.H09104 As tb1_H09104"
        wSql &= ",tb1.H09204 As tb1_H09204"
        wSql &= ",tb1.H09304 As tb1_H09304"
        wSql &= ",tb1.H09404 As tb1_H09404"
        wSql &= ",tb1.H09504 As tb1_H09504"
        wSql &= ",tb1.H09604 As tb1_H09604"
        wSql &= ",tb1.H09704 As tb1_H09704"
        wSql &= ",tb1.H09804 As tb1_H09804"
        wSql &= ",tb1.H09904 As tb1_H09904"
        wSql &= ",tb1.H10004 As tb1_H10004"
        wSql &= ",tb2.H13104 As tb2_H13104"
        wSql &= ",tb2.H13204 As tb2_H13204"
        wSql &= ",tb2.H13304 As tb2_H13304"
        wSql &= ",tb2.H13404 As tb2_H13404"
        wSql &= ",tb2.H13504 As tb2_H13504"
        wSql &= ",tb2.H13604 As tb2_H13604"
        wSql &= ",tb2.H13704 As tb2_H13704"
        wSql &= ",tb2.H13804 As tb2_H13804"
        wSql &= ",tb2.H13904 As tb2_H13904"
        wSql &= ",tb2.H14004 As tb2_H14004"
        wSql &= ",tb1.H091I As tb1_H091I"
        wSql &= ",tb1.H092I As tb1_H092I"
        wSql &= ",tb1.H093I As tb1_H093I"
        wSql &= ",tb1.H094I As tb1_H094I"
        wSql &= ",tb1.H095I As tb1_H095I"
        wSql &= ",tb1.H096I As tb1_H096I"
        wSql &= ",tb1.H097I As tb1_H097I"
        wSql &= ",tb1.H098I As tb1_H098I"
        wSql &= ",tb1.H099I As tb1_H099I"
        wSql &= ",tb1.H100I As tb1_H100I"
        wSql &= ",tb2.H131I As tb2_H131I"
        wSql &= ",tb2.H132I As tb2_H132I"
        wSql &= ",tb2.H133I As tb2_H133I"
        wSql &= ",tb2.H134I As tb2_H134I"
        wSql &= ",tb2.H135I As tb2_H135I"
        wSql &= ",tb2.H136I As tb2_H136I"
        wSql &= ",tb2.H137I As tb2_H137I"
        wSql &= ",tb2.H138I As tb2_H138I"
        wSql &= ",tb2.H139I As tb2_H139I"
        wSql &= ",tb2.H140I As tb2_H140I"
        ' The inner join on year, prefecture and insurer outputs a record only when both tables
        ' have a row for that key; a key present in just one table is silently left out.
        wSql &= " from 様式23HF04N As tb1 "
        wSql &= " inner join 様式23HF042N As tb2" _
                & " On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"


        ' The year is embedded as a quoted literal with single quotes doubled. The numbers go
        ' through Val and CLng, so only numeric text reaches the SQL, for example "13" gives 13
        ' and "" gives 0. g選択 is embedded as a literal: with 0 the clause becomes "(0=0 and
        ' 保険者番号=n) or (0=1 and ...)", so only the first branch can hold. With 1 the insurer
        ' parameter is ignored and only rows whose master SEL is 1 pass. A missing master row
        ' makes the subquery NULL, which excludes the record.
        wSql &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
        & "  and   tb1.都道府県番号=" & CLng(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
        & "  and   ((" & g選択 & "=0" _
        & "   and   tb1.保険者番号=" & CLng(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)) & "" _
        & ")" _
        & "  or  (" & g選択 & "=1" _
        & " and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号" _
        & "   and   HCD=tb1.保険者番号)=1)) "

        ' Rows come out sorted by year, prefecture and then insurer, which is the line order of
        ' the file.
        wSql &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F4続CSV出力 = False

        Dim writer As System.IO.StreamWriter
        ' Code page 932 is the Windows Japanese Shift-JIS encoding. Passing False as the append
        ' flag overwrites any existing file at pPATH. The writer is opened before Try, so a
        ' failure here skips the Catch and Finally below: the exception is not wrapped, OUTCNT is
        ' left unchanged and no file is deleted.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        writer = New System.IO.StreamWriter(pPATH, False, enc)


        ' Set right after the open succeeds, so every exception from here on leads Finally to
        ' close the file.
        FILOPNF = True
        Try
            wLin = ""
            wLin &= """年度"""
            wLin &= ",""都道府県番号"""
            wLin &= ",""市町村番号"""
            wLin &= ",""市町村名"""
            wLin &= ",""#090"""
            wLin &= ",""#091"""
            wLin &= ",""#092"""
            wLin &= ",""#093"""
            wLin &= ",""#094"""
            wLin &= ",""#095"""
            wLin &= ",""#096"""
            wLin &= ",""#097"""
            wLin &= ",""#098"""
            wLin &= ",""#099"""
            wLin &= ",""#100"""
            wLin &= ",""#131"""
            wLin &= ",""#132"""
            wLin &= ",""#133"""
            wLin &= ",""#134"""
            wLin &= ",""#135"""
            wLin &= ",""#136"""
            wLin &= ",""#137"""
            wLin &= ",""#138"""
            wLin &= ",""#139"""
            wLin &= ",""#140"""
            wLin &= ",""#090A"""
            wLin &= ",""#091A"""
            wLin &= ",""#092A"""
            wLin &= ",""#093A"""
            wLin &= ",""#094A"""
            wLin &= ",""#095A"""
            wLin &= ",""#096A"""
            wLin &= ",""#097A"""
            wLin &= ",""#098A"""
            wLin &= ",""#099A"""
            wLin &= ",""#100A"""
            wLin &= ",""#131A"""
            wLin &= ",""#132A"""
            wLin &= ",""#133A"""
            wLin &= ",""#134A"""
            wLin &= ",""#135A"""
            wLin &= ",""#136A"""
            wLin &= ",""#137A"""
            wLin &= ",""#138A"""
            wLin &= ",""#139A"""
            wLin &= ",""#140A"""
            wLin &= ",""#090B"""
            wLin &= ",""#091B"""
            wLin &= ",""#092B"""
            wLin &= ",""#093B"""
            wLin &= ",""#094B"""
            wLin &= ",""#095B"""
            wLin &= ",""#096B"""
            wLin &= ",""#097B"""
            wLin &= ",""#098B"""
            wLin &= ",""#099B"""
            wLin &= ",""#100B"""
            wLin &= ",""#131B"""
            wLin &= ",""#132B"""
            wLin &= ",""#133B"""
            wLin &= ",""#134B"""
            wLin &= ",""#135B"""
            wLin &= ",""#136B"""
            wLin &= ",""#137B"""
            wLin &= ",""#138B"""
            wLin &= ",""#139B"""
            wLin &= ",""#140B"""
            wLin &= ",""#090C"""
            wLin &= ",""#091C"""
            wLin &= ",""#092C"""
            wLin &= ",""#093C"""
            wLin &= ",""#094C"""
            wLin &= ",""#095C"""
            wLin &= ",""#096C"""
            wLin &= ",""#097C"""
            wLin &= ",""#098C"""
            wLin &= ",""#099C"""
            wLin &= ",""#100C"""
            wLin &= ",""#131C"""
            wLin &= ",""#132C"""
            wLin &= ",""#133C"""
            wLin &= ",""#134C"""
            wLin &= ",""#135C"""
            wLin &= ",""#136C"""
            wLin &= ",""#137C"""
            wLin &= ",""#138C"""
            wLin &= ",""#139C"""
            wLin &= ",""#140C"""
            wLin &= ",""#091I"""
            wLin &= ",""#092I"""
            wLin &= ",""#093I"""
            wLin &= ",""#094I"""
            wLin &= ",""#095I"""
            wLin &= ",""#096I"""
            wLin &= ",""#097I"""
            wLin &= ",""#098I"""
            wLin &= ",""#099I"""
            wLin &= ",""#100I"""
            wLin &= ",""#131I"""
            wLin &= ",""#132I"""
            wLin &= ",""#133I"""
            wLin &= ",""#134I"""
            wLin &= ",""#135I"""
            wLin &= ",""#136I"""
            wLin &= ",""#137I"""
            wLin &= ",""#138I"""
            wLin &= ",""#139I"""
            wLin &= ",""#140I"""
            writer.WriteLine(wLin)
            ' Reset before the query so that the check in Finally reflects only this call's
            ' output.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(wSql)
            ' An empty result skips the loop, so OUTCNT stays 0 and Finally deletes the
            ' header-only file.
            If RS.HasRows Then
                Do While RS.Read = True

                    Dim dteNENDO As Date = RS.Item("tb1_年度")
                    wLin = ""
                    ' The year is formatted by GetWareki2 with the pattern "ggJJ年度" and wrapped in
                    ' double quotes.
                    wLin &= """" & GetWareki2(RS.Item("tb1_年度"), "ggJJ年度") & """"
                    ' Codes are zero-padded to a minimum width, for example prefecture 1 becomes
                    ' "01" and insurer 7 becomes "007". Wider values are not cut, so 1234 stays
                    ' "1234".
                    wLin &= "," & Val(RS.Item("tb1_都道府県番号")).ToString("00")
                    wLin &= "," & Val(RS.Item("tb1_保険者番号")).ToString("000")
                    ' The name is looked up in 保険者マスタ by TCD and HCD, using the raw row values in
                    ' the condition, and is wrapped in double quotes as returned.
                    wLin &= ",""" & Refer("保険者マスタ",
                                        "HNM",
                                        "TCD=" & RS.Item("tb1_都道府県番号") & " AND " _
                                        & "HCD" _
                                        & "=" & RS.Item("tb1_保険者番号")) & """"

                    wLin &= ","
                    ' The text column becomes an empty unquoted field when it is DBNull or
                    ' zero-length. Otherwise it is quoted with inner double quotes doubled, so
                    ' ab"c is written as "ab""c". AndAlso keeps Length from being evaluated on a
                    ' DBNull value.
                    wLin &= If(Not IsDBNull(RS.Item("tb1_H01001")) AndAlso RS.Item("tb1_H01001").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01001")), """", """""") & """", "")
                    ' Numeric columns are written unquoted, using the default string conversion of
                    ' each value, so their formatting comes from the driver's data types.
                    wLin &= "," & RS.Item("tb1_H09101")
                    wLin &= "," & RS.Item("tb1_H09201")
                    wLin &= "," & RS.Item("tb1_H09301")
                    wLin &= "," & RS.Item("tb1_H09401")
                    wLin &= "," & RS.Item("tb1_H09501")
                    wLin &= "," & RS.Item("tb1_H09601")
                    wLin &= "," & RS.Item("tb1_H09701")
                    wLin &= "," & RS.Item("tb1_H09801")
                    wLin &= "," & RS.Item("tb1_H09901")
                    wLin &= "," & RS.Item("tb1_H10001")
                    wLin &= "," & RS.Item("tb2_H13101")
                    wLin &= "," & RS.Item("tb2_H13201")
                    wLin &= "," & RS.Item("tb2_H13301")
                    wLin &= "," & RS.Item("tb2_H13401")
                    wLin &= "," & RS.Item("tb2_H13501")
                    wLin &= "," & RS.Item("tb2_H13601")
                    wLin &= "," & RS.Item("tb2_H13701")
                    wLin &= "," & RS.Item("tb2_H13801")
                    wLin &= "," & RS.Item("tb2_H13901")
                    wLin &= "," & RS.Item("tb2_H14001")
                    wLin &= ","
                    ' Group with suffix 02, written under the header names ending in A; it has the
                    ' same quoting rules as the first group.
                    wLin &= If(Not IsDBNull(RS.Item("tb1_H01002")) AndAlso RS.Item("tb1_H01002").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01002")), """", """""") & """", "")
                    wLin &= "," & RS.Item("tb1_H09102")
                    wLin &= "," & RS.Item("tb1_H09202")
                    wLin &= "," & RS.Item("tb1_H09302")
                    wLin &= "," & RS.Item("tb1_H09402")
                    wLin &= "," & RS.Item("tb1_H09502")
                    wLin &= "," & RS.Item("tb1_H09602")
                    wLin &= "," & RS.Item("tb1_H09702")
                    wLin &= "," & RS.Item("tb1_H09802")
                    wLin &= "," & RS.Item("tb1_H09902")
                    wLin &= "," & RS.Item("tb1_H10002")
                    wLin &= "," & RS.Item("tb2_H13102")
                    wLin &= "," & RS.Item("tb2_H13202")
                    wLin &= "," & RS.Item("tb2_H13302")
                    wLin &= "," & RS.Item("tb2_H13402")
                    wLin &= "," & RS.Item("tb2_H13502")
                    wLin &= "," & RS.Item("tb2_H13602")
                    wLin &= "," & RS.Item("tb2_H13702")
                    wLin &= "," & RS.Item("tb2_H13802")
                    wLin &= "," & RS.Item("tb2_H13902")
                    wLin &= "," & RS.Item("tb2_H14002")
                    wLin &= ","
                    ' Group with suffix 03, written under the header names ending in B.
                    wLin &= If(Not IsDBNull(RS.Item("tb1_H01003")) AndAlso RS.Item("tb1_H01003").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01003")), """", """""") & """", "")
                    wLin &= "," & RS.Item("tb1_H09103")
                    wLin &= "," & RS.Item("tb1_H09203")
                    wLin &= "," & RS.Item("tb1_H09303")
                    wLin &= "," & RS.Item("tb1_H09403")
                    wLin &= "," & RS.Item("tb1_H09503")
                    wLin &= "," & RS.Item("tb1_H09603")
                    wLin &= "," & RS.Item("tb1_H09703")
                    wLin &= "," & RS.Item("tb1_H09803")
                    wLin &= "," & RS.Item("tb1_H09903")
                    wLin &= "," & RS.Item("tb1_H10003")
                    wLin &= "," & RS.Item("tb2_H13103")
                    wLin &= "," & RS.Item("tb2_H13203")
                    wLin &= "," & RS.Item("tb2_H13303")
                    wLin &= "," & RS.Item("tb2_H13403")
                    wLin &= "," & RS.Item("tb2_H13503")
                    wLin &= "," & RS.Item("tb2_H13603")
                    wLin &= "," & RS.Item("tb2_H13703")
                    wLin &= "," & RS.Item("tb2_H13803")
                    wLin &= "," & RS.Item("tb2_H13903")
                    wLin &= "," & RS.Item("tb2_H14003")
                    wLin &= ","
                    ' Group with suffix 04, written under the header names ending in C.
                    wLin &= If(Not IsDBNull(RS.Item("tb1_H01004")) AndAlso RS.Item("tb1_H01004").Length > 0, """" & Replace(CStr(RS.Item("tb1_H01004")), """", """""") & """", "")
                    wLin &= "," & RS.Item("tb1_H09104")
                    wLin &= "," & RS.Item("tb1_H09204")
                    wLin &= "," & RS.Item("tb1_H09304")
                    wLin &= "," & RS.Item("tb1_H09404")
                    wLin &= "," & RS.Item("tb1_H09504")
                    wLin &= "," & RS.Item("tb1_H09604")
                    wLin &= "," & RS.Item("tb1_H09704")
                    wLin &= "," & RS.Item("tb1_H09804")
                    wLin &= "," & RS.Item("tb1_H09904")
                    wLin &= "," & RS.Item("tb1_H10004")
                    wLin &= "," & RS.Item("tb2_H13104")
                    wLin &= "," & RS.Item("tb2_H13204")
                    wLin &= "," & RS.Item("tb2_H13304")
                    wLin &= "," & RS.Item("tb2_H13404")
                    wLin &= "," & RS.Item("tb2_H13504")
                    wLin &= "," & RS.Item("tb2_H13604")
                    wLin &= "," & RS.Item("tb2_H13704")
                    wLin &= "," & RS.Item("tb2_H13804")
                    wLin &= "," & RS.Item("tb2_H13904")
                    wLin &= "," & RS.Item("tb2_H14004")
                    wLin &= "," & RS.Item("tb1_H091I")
                    wLin &= "," & RS.Item("tb1_H092I")
                    wLin &= "," & RS.Item("tb1_H093I")
                    wLin &= "," & RS.Item("tb1_H094I")
                    wLin &= "," & RS.Item("tb1_H095I")
                    wLin &= "," & RS.Item("tb1_H096I")
                    wLin &= "," & RS.Item("tb1_H097I")
                    wLin &= "," & RS.Item("tb1_H098I")
                    wLin &= "," & RS.Item("tb1_H099I")
                    wLin &= "," & RS.Item("tb1_H100I")
                    wLin &= "," & RS.Item("tb2_H131I")
                    wLin &= "," & RS.Item("tb2_H132I")
                    wLin &= "," & RS.Item("tb2_H133I")
                    wLin &= "," & RS.Item("tb2_H134I")
                    wLin &= "," & RS.Item("tb2_H135I")
                    wLin &= "," & RS.Item("tb2_H136I")
                    wLin &= "," & RS.Item("tb2_H137I")
                    wLin &= "," & RS.Item("tb2_H138I")
                    wLin &= "," & RS.Item("tb2_H139I")
                    wLin &= "," & RS.Item("tb2_H140I")
                    ' Only data lines pass through CNM_CUT; the header is written unchanged. Each
                    ' written line adds one to OUTCNT.
                    writer.WriteLine(CNM_CUT(wLin))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the file before Finally checks OUTCNT. Clearing the flag then
            ' keeps Finally from closing the writer a second time.
            writer.Close()
            FILOPNF = False

        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partly written file and leaves CHKCNT
            ' unchanged. The rethrown exception prefixes the method name and keeps the original as
            ' its inner exception.
            OUTCNT = 0
            Throw New Exception("基23F4続CSV出力 " & ex.Message, ex)
        Finally
            ' Reached only when an exception left the file open; closing it first releases the
            ' handle so that the delete below can proceed.
            If FILOPNF = True Then
                writer.Close()
            End If
            ' This also runs after an exception. With no data rows, the header-only file is
            ' deleted, and so is a partly written one, as Catch sets OUTCNT to 0. Otherwise the
            ' file is kept and its row count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' RS is still Nothing if the failure came before the query ran; otherwise the reader
            ' is disposed on both the success path and the failure path.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        基23F4続CSV出力 = True
    End Function

End Class
