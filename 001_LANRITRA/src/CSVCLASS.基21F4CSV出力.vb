' Exports one Shift-JIS CSV from the tables 様式21HF4, 様式21HF42 and 様式21HF43. One query joins them
' on year, prefecture number and insurer number, and each returned row becomes one CSV line under
' a fixed header. The caller picks either a single insurer (g選択 0) or every insurer whose 保険者マスタ
' row has SEL 1 (g選択 1). Rows are counted in the shared OUTCNT, and Finally uses it to choose
' between keeping the file and adding the count to the shared CHKCNT total, or deleting the
' header-only file. The header names and the field order in each data line must stay in step; the
' SELECT list only has to contain every alias the loop reads.
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Returns True whenever no exception escapes, including when no rows match and the file is
    ''' deleted; failures reach the caller as exceptions rather than as False. The year is matched
    ''' as quoted text, while the prefecture and insurer numbers pass through Val, so "013" becomes
    ''' 13 and text without leading digits becomes 0.
    ''' </summary>
    Public Function 基21F4CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Stays Nothing until the query runs, which lets Finally skip Dispose when the header
        ' write fails first.
        Dim objRsData As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Cleared for each row; holds one complete CSV record before CNM_CUT is applied to it.
        Dim OutLine As String = ""

        ' True only while the writer is open and has not been closed by the normal path, so
        ' Finally closes it exactly once.
        Dim sw_start As Boolean = False

        ' The statement is assembled as plain text: only the year is inserted as a quoted literal,
        ' and the other filter values are inserted as bare numbers.
        strSQL = "select "

        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H01001 As tb1_H01001"
        strSQL &= ",tb1.H09101 As tb1_H09101"
        strSQL &= ",tb1.H09201 As tb1_H09201"
        strSQL &= ",tb2.H11201 As tb2_H11201"
        strSQL &= ",tb3.H17201 As tb3_H17201"
        strSQL &= ",tb1.H09301 As tb1_H09301"
        strSQL &= ",tb1.H09401 As tb1_H09401"
        strSQL &= ",tb1.H09501 As tb1_H09501"
        strSQL &= ",tb2.H11501 As tb2_H11501"
        strSQL &= ",tb3.H17501 As tb3_H17501"
        strSQL &= ",tb1.H09601 As tb1_H09601"
        strSQL &= ",tb1.H09701 As tb1_H09701"
        strSQL &= ",tb1.H09801 As tb1_H09801"
        strSQL &= ",tb2.H11801 As tb2_H11801"
        strSQL &= ",tb3.H17801 As tb3_H17801"
        strSQL &= ",tb1.H09901 As tb1_H09901"
        strSQL &= ",tb1.H10001 As tb1_H10001"
        strSQL &= ",tb2.H13101 As tb2_H13101"
        strSQL &= ",tb2.H13201 As tb2_H13201"
        strSQL &= ",tb2.H15201 As tb2_H15201"
        strSQL &= ",tb3.H19201 As tb3_H19201"
        strSQL &= ",tb2.H13301 As tb2_H13301"
        strSQL &= ",tb2.H13401 As tb2_H13401"
        strSQL &= ",tb2.H13501 As tb2_H13501"
        strSQL &= ",tb2.H15501 As tb2_H15501"
        strSQL &= ",tb3.H19501 As tb3_H19501"
        strSQL &= ",tb2.H13601 As tb2_H13601"
        strSQL &= ",tb2.H13701 As tb2_H13701"
        strSQL &= ",tb2.H13801 As tb2_H13801"
        strSQL &= ",tb2.H15801 As tb2_H15801"
        strSQL &= ",tb3.H19801 As tb3_H19801"
        strSQL &= ",tb2.H13901 As tb2_H13901"
        strSQL &= ",tb2.H14001 As tb2_H14001"
        strSQL &= ",tb1.H01002 As tb1_H01002"
        strSQL &= ",tb1.H09102 As tb1_H09102"
        strSQL &= ",tb1.H09202 As tb1_H09202"
        strSQL &= ",tb2.H11202 As tb2_H11202"
        strSQL &= ",tb3.H17202 As tb3_H17202"
        strSQL &= ",tb1.H09302 As tb1_H09302"
        strSQL &= ",tb1.H09402 As tb1_H09402"
        strSQL &= ",tb1.H09502 As tb1_H09502"
        strSQL &= ",tb2.H11502 As tb2_H11502"
        strSQL &= ",tb3.H17502 As tb3_H17502"
        strSQL &= ",tb1.H09602 As tb1_H09602"
        strSQL &= ",tb1.H09702 As tb1_H09702"
        strSQL &= ",tb1.H09802 As tb1_H09802"
        strSQL &= ",tb2.H11802 As tb2_H11802"
        strSQL &= ",tb3.H17802 As tb3_H17802"
        strSQL &= ",tb1.H09902 As tb1_H09902"
        strSQL &= ",tb1.H10002 As tb1_H10002"
        strSQL &= ",tb2.H13102 As tb2_H13102"
        strSQL &= ",tb2.H13202 As tb2_H13202"
        strSQL &= ",tb2.H15202 As tb2_H15202"
        strSQL &= ",tb3.H19202 As tb3_H19202"
        strSQL &= ",tb2.H13302 As tb2_H13302"
        strSQL &= ",tb2.H13402 As tb2_H13402"
        strSQL &= ",tb2.H13502 As tb2_H13502"
        strSQL &= ",tb2.H15502 As tb2_H15502"
        strSQL &= ",tb3.H19502 As tb3_H19502"
        strSQL &= ",tb2.H13602 As tb2_H13602"
        strSQL &= ",tb2.H13702 As tb2_H13702"
        strSQL &= ",tb2.H13802 As tb2_H13802"
        strSQL &= ",tb2.H15802 As tb2_H15802"
        strSQL &= ",tb3.H19802 As tb3_H19802"
        strSQL &= ",tb2.H13902 As tb2_H13902"
        strSQL &= ",tb2.H14002 As tb2_H14002"
        strSQL &= ",tb1.H01003 As tb1_H01003"
        strSQL &= ",tb1.H09103 As tb1_H09103"
        strSQL &= ",tb1.H09203 As tb1_H09203"
        strSQL &= ",tb2.H11203 As tb2_H11203"
        strSQL &= ",tb3.H17203 As tb3_H17203"
        strSQL &= ",tb1.H09303 As tb1_H09303"
        strSQL &= ",tb1.H09403 As tb1_H09403"
        strSQL &= ",tb1.H09503 As tb1_H09503"
        strSQL &= ",tb2.H11503 As tb2_H11503"
        strSQL &= ",tb3.H17503 As tb3_H17503"
        strSQL &= ",tb1.H09603 As tb1_H09603"
        strSQL &= ",tb1.H09703 As tb1_H09703"
        strSQL &= ",tb1.H09803 As tb1_H09803"
        strSQL &= ",tb2.H11803 As tb2_H11803"
        strSQL &= ",tb3.H17803 As tb3_H17803"
        strSQL &= ",tb1.H09903 As tb1_H09903"
        strSQL &= ",tb1.H10003 As tb1_H10003"
        strSQL &= ",tb2.H13103 As tb2_H13103"
        strSQL &= ",tb2.H13203 As tb2_H13203"
        strSQL &= ",tb2.H15203 As tb2_H15203"
        strSQL &= ",tb3.H19203 As tb3_H19203"
        strSQL &= ",tb2.H13303 As tb2_H13303"
        strSQL &= ",tb2.H13403 As tb2_H13403"
        strSQL &= ",tb2.H13503 As tb2_H13503"
        strSQL &= ",tb2.H15503 As tb2_H15503"
        strSQL &= ",tb3.H19503 As tb3_H19503"
        strSQL &= ",tb2.H13603 As tb2_H13603"
        strSQL &= ",tb2.H13703 As tb2_H13703"
        strSQL &= ",tb2.H13803 As tb2_H13803"
        strSQL &= ",tb2.H15803 As tb2_H15803"
        strSQL &= ",tb3.H19803 As tb3_H19803"
        strSQL &= ",tb2.H13903 As tb2_H13903"
        strSQL &= ",tb2.H14003 As tb2_H14003"
        strSQL &= ",tb1.H01004 As tb1_H01004"
        strSQL &= ",tb1.H09104 As tb1_H09104"
        strSQL &= ",tb1.H09204 As tb1_H09204"
        strSQL &= ",tb2.H11204 As tb2_H11204"
        strSQL &= ",tb3.H17204 As tb3_H17204"
        strSQL &= ",tb1.H09304 As tb1_H09304"
        strSQL &= ",tb1.H09404 As tb1_H09404"
        strSQL &= ",tb1.H09504 As tb1_H09504"
        strSQL &= ",tb2.H11504 As tb2_H11504"
        strSQL &= ",tb3.H17504 As tb3_H17504"
        strSQL &= ",tb1.H09604 As tb1_H09604"
        strSQL &= ",tb1.H09704 As tb1_H09704"
        strSQL &= ",tb1.H09804 As tb1_H09804"
        strSQL &= ",tb2.H11804 As tb2_H11804"
        strSQL &= ",tb3.H17804 As tb3_H17804"
        strSQL &= ",tb1.H09904 As tb1_H09904"
        strSQL &= ",tb1.H10004 As tb1_H10004"
        strSQL &= ",tb2.H13104 As tb2_H13104"
        strSQL &= ",tb2.H13204 As tb2_H13204"
        strSQL &= ",tb2.H15204 As tb2_H15204"
        strSQL &= ",tb3.H19204 As tb3_H19204"
        strSQL &= ",tb2.H13304 As tb2_H13304"
        strSQL &= ",tb2.H13404 As tb2_H13404"
        strSQL &= ",tb2.H13504 As tb2_H13504"
        strSQL &= ",tb2.H15504 As tb2_H15504"
        strSQL &= ",tb3.H19504 As tb3_H19504"
        strSQL &= ",tb2.H13604 As tb2_H13604"
        strSQL &= ",tb2.H13704 As tb2_H13704"
        strSQL &= ",tb2.H13804 As tb2_H13804"
        strSQL &= ",tb2.H15804 As tb2_H15804"
        strSQL &= ",tb3.H19804 As tb3_H19804"
        strSQL &= ",tb2.H13904 As tb2_H13904"
        strSQL &= ",tb2.H14004 As tb2_H14004"
        strSQL &= ",tb1.H091I As tb1_H091I"
        strSQL &= ",tb1.H092I As tb1_H092I"
        strSQL &= ",tb2.H112I As tb2_H112I"
        strSQL &= ",tb3.H172I As tb3_H172I"
        strSQL &= ",tb1.H093I As tb1_H093I"
        strSQL &= ",tb1.H094I As tb1_H094I"
        strSQL &= ",tb1.H095I As tb1_H095I"
        strSQL &= ",tb2.H115I As tb2_H115I"
        strSQL &= ",tb3.H175I As tb3_H175I"
        strSQL &= ",tb1.H096I As tb1_H096I"
        strSQL &= ",tb1.H097I As tb1_H097I"
        strSQL &= ",tb1.H098I As tb1_H098I"
        strSQL &= ",tb2.H118I As tb2_H118I"
        strSQL &= ",tb3.H178I As tb3_H178I"
        strSQL &= ",tb1.H099I As tb1_H099I"
        strSQL &= ",tb1.H100I As tb1_H100I"
        strSQL &= ",tb2.H131I As tb2_H131I"
        strSQL &= ",tb2.H132I As tb2_H132I"
        strSQL &= ",tb2.H152I As tb2_H152I"
        strSQL &= ",tb3.H192I As tb3_H192I"
        strSQL &= ",tb2.H133I As tb2_H133I"
        strSQL &= ",tb2.H134I As tb2_H134I"
        strSQL &= ",tb2.H135I As tb2_H135I"
        strSQL &= ",tb2.H155I As tb2_H155I"
        strSQL &= ",tb3.H195I As tb3_H195I"
        strSQL &= ",tb2.H136I As tb2_H136I"
        strSQL &= ",tb2.H137I As tb2_H137I"
        strSQL &= ",tb2.H138I As tb2_H138I"
        strSQL &= ",tb2.H158I As tb2_H158I"
        strSQL &= ",tb3.H198I As tb3_H198I"
        strSQL &= ",tb2.H139I As tb2_H139I"
        strSQL &= ",tb2.H140I As tb2_H140I"

        ' Inner joins keep a key only when all three tables have a row for the same year,
        ' prefecture number and insurer number. A key that is missing from any one table produces
        ' no CSV line.
        strSQL &= " from 様式21HF4 As tb1 "
        strSQL &= " inner join 様式21HF42 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        strSQL &= " inner join 様式21HF43 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' Single quotes in the year are doubled so the value stays one SQL string literal; for
        ' example, 2020'x is inserted as '2020''x'.
        strSQL &= " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val makes this a numeric literal, so "13" and "013" both give 13, and text with no
        ' leading digits gives 0.
        strSQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        ' g選択 is inserted as a literal, so the database decides which branch holds. With 0 the
        ' clause reads ((0=0 and tb1.保険者番号=n) or (0=1 and ...)), and only insurer n matches. With
        ' 1, only the master-flag branch can be true. With any other value, both branches are
        ' false and no rows return.
        strSQL &= "   and   ((" & g選択 & "=0"
        strSQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        ' The subquery fetches SEL from the master row with the same prefecture and insurer. If no
        ' such row exists it yields NULL, NULL=1 is not true, and that insurer is left out.
        strSQL &= "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' Sorting by the three keys fixes the line order, so repeated exports of unchanged data
        ' write their lines in the same order.
        strSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基21F4CSV出力 = False

        'SJISで書き込む
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Opened before Try with append set to False, so an existing file at pPATH is replaced. If
        ' opening fails, the exception leaves at once, and neither Catch nor Finally runs, so
        ' OUTCNT and CHKCNT are left untouched.
        Dim sw As New StreamWriter(pPATH, False, enc)
        ' Tells Finally that a writer exists and still needs closing.
        sw_start = True

        'ヘッダを書き込む
        Try
            Dim col As String = ""
            col &= """年度"""
            col &= ",""都道府県番号"""
            col &= ",""市町村番号"""
            col &= ",""市町村名"""
            ' #090 heads the text column H01001. Every later code heads the column with the same
            ' three digits; for example, #112 is over tb2.H11201 and #172 is over tb3.H17201.
            col &= ",""#090"""
            col &= ",""#091"""
            col &= ",""#092"""
            col &= ",""#112"""
            col &= ",""#172"""
            col &= ",""#093"""
            col &= ",""#094"""
            col &= ",""#095"""
            col &= ",""#115"""
            col &= ",""#175"""
            col &= ",""#096"""
            col &= ",""#097"""
            col &= ",""#098"""
            col &= ",""#118"""
            col &= ",""#178"""
            col &= ",""#099"""
            col &= ",""#100"""
            col &= ",""#131"""
            col &= ",""#132"""
            col &= ",""#152"""
            col &= ",""#192"""
            col &= ",""#133"""
            col &= ",""#134"""
            col &= ",""#135"""
            col &= ",""#155"""
            col &= ",""#195"""
            col &= ",""#136"""
            col &= ",""#137"""
            col &= ",""#138"""
            col &= ",""#158"""
            col &= ",""#198"""
            col &= ",""#139"""
            col &= ",""#140"""
            ' The A block repeats the same 33 codes for the columns ending 02.
            col &= ",""#090A"""
            col &= ",""#091A"""
            col &= ",""#092A"""
            col &= ",""#112A"""
            col &= ",""#172A"""
            col &= ",""#093A"""
            col &= ",""#094A"""
            col &= ",""#095A"""
            col &= ",""#115A"""
            col &= ",""#175A"""
            col &= ",""#096A"""
            col &= ",""#097A"""
            col &= ",""#098A"""
            col &= ",""#118A"""
            col &= ",""#178A"""
            col &= ",""#099A"""
            col &= ",""#100A"""
            col &= ",""#131A"""
            col &= ",""#132A"""
            col &= ",""#152A"""
            col &= ",""#192A"""
            col &= ",""#133A"""
            col &= ",""#134A"""
            col &= ",""#135A"""
            col &= ",""#155A"""
            col &= ",""#195A"""
            col &= ",""#136A"""
            col &= ",""#137A"""
            col &= ",""#138A"""
            col &= ",""#158A"""
            col &= ",""#198A"""
            col &= ",""#139A"""
            col &= ",""#140A"""
            ' The B block repeats the 33 codes for the columns ending 03.
            col &= ",""#090B"""
            col &= ",""#091B"""
            col &= ",""#092B"""
            col &= ",""#112B"""
            col &= ",""#172B"""
            col &= ",""#093B"""
            col &= ",""#094B"""
            col &= ",""#095B"""
            col &= ",""#115B"""
            col &= ",""#175B"""
            col &= ",""#096B"""
            col &= ",""#097B"""
            col &= ",""#098B"""
            col &= ",""#118B"""
            col &= ",""#178B"""
            col &= ",""#099B"""
            col &= ",""#100B"""
            col &= ",""#131B"""
            col &= ",""#132B"""
            col &= ",""#152B"""
            col &= ",""#192B"""
            col &= ",""#133B"""
            col &= ",""#134B"""
            col &= ",""#135B"""
            col &= ",""#155B"""
            col &= ",""#195B"""
            col &= ",""#136B"""
            col &= ",""#137B"""
            col &= ",""#138B"""
            col &= ",""#158B"""
            col &= ",""#198B"""
            col &= ",""#139B"""
            col &= ",""#140B"""
            ' The C block repeats the 33 codes for the columns ending 04.
            col &= ",""#090C"""
            col &= ",""#091C"""
            col &= ",""#092C"""
            col &= ",""#112C"""
            col &= ",""#172C"""
            col &= ",""#093C"""
            col &= ",""#094C"""
            col &= ",""#095C"""
            col &= ",""#115C"""
            col &= ",""#175C"""
            col &= ",""#096C"""
            col &= ",""#097C"""
            col &= ",""#098C"""
            col &= ",""#118C"""
            col &= ",""#178C"""
            col &= ",""#099C"""
            col &= ",""#100C"""
            col &= ",""#131C"""
            col &= ",""#132C"""
            col &= ",""#152C"""
            col &= ",""#192C"""
            col &= ",""#133C"""
            col &= ",""#134C"""
            col &= ",""#135C"""
            col &= ",""#155C"""
            col &= ",""#195C"""
            col &= ",""#136C"""
            col &= ",""#137C"""
            col &= ",""#138C"""
            col &= ",""#158C"""
            col &= ",""#198C"""
            col &= ",""#139C"""
            col &= ",""#140C"""
            col &= ",""#091I"""
            col &= ",""#092I"""
            col &= ",""#112I"""
            col &= ",""#172I"""
            col &= ",""#093I"""
            col &= ",""#094I"""
            col &= ",""#095I"""
            col &= ",""#115I"""
            col &= ",""#175I"""
            col &= ",""#096I"""
            col &= ",""#097I"""
            col &= ",""#098I"""
            col &= ",""#118I"""
            col &= ",""#178I"""
            col &= ",""#099I"""
            col &= ",""#100I"""
            col &= ",""#131I"""
            col &= ",""#132I"""
            col &= ",""#152I"""
            col &= ",""#192I"""
            col &= ",""#133I"""
            col &= ",""#134I"""
            col &= ",""#135I"""
            col &= ",""#155I"""
            col &= ",""#195I"""
            col &= ",""#136I"""
            col &= ",""#137I"""
            col &= ",""#138I"""
            col &= ",""#158I"""
            col &= ",""#198I"""
            col &= ",""#139I"""
            col &= ",""#140I"""
            ' Written before the query runs, so an export with no rows first leaves a header-only
            ' file, which Finally then deletes.
            sw.WriteLine(col)

            ' Reset here so the count covers only this call. The running total across calls is
            ' kept in CHKCNT and is added to in Finally.
            OUTCNT = 0

            ' The reader returned for the assembled statement is disposed in Finally, whether the
            ' loop completes or throws.
            objRsData = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped, OUTCNT stays 0, and Finally removes the
            ' header-only file.
            If objRsData.HasRows Then
                Do While objRsData.Read()
                    Dim wDate As Date = objRsData("tb1_年度")

                    OutLine = ""
                    ' The year value is formatted by GetWareki2 with the pattern ggJJ年度, and the
                    ' result is wrapped in double quotes.
                    OutLine &= """" & GetWareki2(objRsData("tb1_年度"), "ggJJ年度") & """"
                    ' Val followed by ToString("00") pads the prefecture number to two digits; for
                    ' example, 1 becomes 01.
                    OutLine &= "," & Val(objRsData("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to three digits; for example, 7 becomes 007 and
                    ' 12 becomes 012.
                    OutLine &= "," & Val(objRsData("tb1_保険者番号")).ToString("000")
                    ' The name comes from Refer on 保険者マスタ column HNM. Its condition is built from
                    ' the raw key values, for example TCD=13 AND HCD=12, and the returned text is
                    ' wrapped in double quotes.
                    OutLine &= ",""" & Refer("保険者マスタ", "HNM", "TCD=" & objRsData("tb1_都道府県番号") & " AND " & "HCD" & "=" & objRsData("tb1_保険者番号")) & """"
                    ' Text-field rule: a value that is not NULL and not empty is quoted, and its
                    ' embedded double quotes are doubled, so ab"c becomes "ab""c". NULL or an
                    ' empty string leaves the field empty, so the comma count per line does not
                    ' change. H01002, H01003 and H01004 follow the same rule.
                    OutLine &= "," & If(IsDBNull(objRsData("tb1_H01001")) = False AndAlso objRsData("tb1_H01001").Length > 0, """" & Replace(CStr(objRsData("tb1_H01001")), """", """""") & """", "")
                    ' Numeric columns are appended as the reader returns them, with no quotes or
                    ' number formatting. Each group keeps the header order 091, 092, 112, 172, and
                    ' so on.
                    OutLine &= "," & objRsData("tb1_H09101")
                    OutLine &= "," & objRsData("tb1_H09201")
                    OutLine &= "," & objRsData("tb2_H11201")
                    OutLine &= "," & objRsData("tb3_H17201")
                    OutLine &= "," & objRsData("tb1_H09301")
                    OutLine &= "," & objRsData("tb1_H09401")
                    OutLine &= "," & objRsData("tb1_H09501")
                    OutLine &= "," & objRsData("tb2_H11501")
                    OutLine &= "," & objRsData("tb3_H17501")
                    OutLine &= "," & objRsData("tb1_H09601")
                    OutLine &= "," & objRsData("tb1_H09701")
                    OutLine &= "," & objRsData("tb1_H09801")
                    OutLine &= "," & objRsData("tb2_H11801")
                    OutLine &= "," & objRsData("tb3_H17801")
                    OutLine &= "," & objRsData("tb1_H09901")
                    OutLine &= "," & objRsData("tb1_H10001")
                    OutLine &= "," & objRsData("tb2_H13101")
                    OutLine &= "," & objRsData("tb2_H13201")
                    OutLine &= "," & objRsData("tb2_H15201")
                    OutLine &= "," & objRsData("tb3_H19201")
                    OutLine &= "," & objRsData("tb2_H13301")
                    OutLine &= "," & objRsData("tb2_H13401")
                    OutLine &= "," & objRsData("tb2_H13501")
                    OutLine &= "," & objRsData("tb2_H15501")
                    OutLine &= "," & objRsData("tb3_H19501")
                    OutLine &= "," & objRsData("tb2_H13601")
                    OutLine &= "," & objRsData("tb2_H13701")
                    OutLine &= "," & objRsData("tb2_H13801")
                    OutLine &= "," & objRsData("tb2_H15801")
                    OutLine &= "," & objRsData("tb3_H19801")
                    OutLine &= "," & objRsData("tb2_H13901")
                    OutLine &= "," & objRsData("tb2_H14001")
                    ' Start of the group ending 02, under the A headers; its first field is the
                    ' quoted text column.
                    OutLine &= "," & If(IsDBNull(objRsData("tb1_H01002")) = False AndAlso objRsData("tb1_H01002").Length > 0, """" & Replace(CStr(objRsData("tb1_H01002")), """", """""") & """", "")
                    OutLine &= "," & objRsData("tb1_H09102")
                    OutLine &= "," & objRsData("tb1_H09202")
                    OutLine &= "," & objRsData("tb2_H11202")
                    OutLine &= "," & objRsData("tb3_H17202")
                    OutLine &= "," & objRsData("tb1_H09302")
                    OutLine &= "," & objRsData("tb1_H09402")
                    OutLine &= "," & objRsData("tb1_H09502")
                    OutLine &= "," & objRsData("tb2_H11502")
                    OutLine &= "," & objRsData("tb3_H17502")
                    OutLine &= "," & objRsData("tb1_H09602")
                    OutLine &= "," & objRsData("tb1_H09702")
                    OutLine &= "," & objRsData("tb1_H09802")
                    OutLine &= "," & objRsData("tb2_H11802")
                    OutLine &= "," & objRsData("tb3_H17802")
                    OutLine &= "," & objRsData("tb1_H09902")
                    OutLine &= "," & objRsData("tb1_H10002")
                    OutLine &= "," & objRsData("tb2_H13102")
                    OutLine &= "," & objRsData("tb2_H13202")
                    OutLine &= "," & objRsData("tb2_H15202")
                    OutLine &= "," & objRsData("tb3_H19202")
                    OutLine &= "," & objRsData("tb2_H13302")
                    OutLine &= "," & objRsData("tb2_H13402")
                    OutLine &= "," & objRsData("tb2_H13502")
                    OutLine &= "," & objRsData("tb2_H15502")
                    OutLine &= "," & objRsData("tb3_H19502")
                    OutLine &= "," & objRsData("tb2_H13602")
                    OutLine &= "," & objRsData("tb2_H13702")
                    OutLine &= "," & objRsData("tb2_H13802")
                    OutLine &= "," & objRsData("tb2_H15802")
                    OutLine &= "," & objRsData("tb3_H19802")
                    OutLine &= "," & objRsData("tb2_H13902")
                    OutLine &= "," & objRsData("tb2_H14002")
                    ' Start of the group ending 03, under the B headers.
                    OutLine &= "," & If(IsDBNull(objRsData("tb1_H01003")) = False AndAlso objRsData("tb1_H01003").Length > 0, """" & Replace(CStr(objRsData("tb1_H01003")), """", """""") & """", "")
                    OutLine &= "," & objRsData("tb1_H09103")
                    OutLine &= "," & objRsData("tb1_H09203")
                    OutLine &= "," & objRsData("tb2_H11203")
                    OutLine &= "," & objRsData("tb3_H17203")
                    OutLine &= "," & objRsData("tb1_H09303")
                    OutLine &= "," & objRsData("tb1_H09403")
                    OutLine &= "," & objRsData("tb1_H09503")
                    OutLine &= "," & objRsData("tb2_H11503")
                    OutLine &= "," & objRsData("tb3_H17503")
                    OutLine &= "," & objRsData("tb1_H09603")
                    OutLine &= "," & objRsData("tb1_H09703")
                    OutLine &= "," & objRsData("tb1_H09803")
                    OutLine &= "," & objRsData("tb2_H11803")
                    OutLine &= "," & objRsData("tb3_H17803")
                    OutLine &= "," & objRsData("tb1_H09903")
                    OutLine &= "," & objRsData("tb1_H10003")
                    OutLine &= "," & objRsData("tb2_H13103")
                    OutLine &= "," & objRsData("tb2_H13203")
                    OutLine &= "," & objRsData("tb2_H15203")
                    OutLine &= "," & objRsData("tb3_H19203")
                    OutLine &= "," & objRsData("tb2_H13303")
                    OutLine &= "," & objRsData("tb2_H13403")
                    OutLine &= "," & objRsData("tb2_H13503")
                    OutLine &= "," & objRsData("tb2_H15503")
                    OutLine &= "," & objRsData("tb3_H19503")
                    OutLine &= "," & objRsData("tb2_H13603")
                    OutLine &= "," & objRsData("tb2_H13703")
                    OutLine &= "," & objRsData("tb2_H13803")
                    OutLine &= "," & objRsData("tb2_H15803")
                    OutLine &= "," & objRsData("tb3_H19803")
                    OutLine &= "," & objRsData("tb2_H13903")
                    OutLine &= "," & objRsData("tb2_H14003")
                    ' Start of the group ending 04, under the C headers.
                    OutLine &= "," & If(IsDBNull(objRsData("tb1_H01004")) = False AndAlso objRsData("tb1_H01004").Length > 0, """" & Replace(CStr(objRsData("tb1_H01004")), """", """""") & """", "")
                    OutLine &= "," & objRsData("tb1_H09104")
                    OutLine &= "," & objRsData("tb1_H09204")
                    OutLine &= "," & objRsData("tb2_H11204")
                    OutLine &= "," & objRsData("tb3_H17204")
                    OutLine &= "," & objRsData("tb1_H09304")
                    OutLine &= "," & objRsData("tb1_H09404")
                    OutLine &= "," & objRsData("tb1_H09504")
                    OutLine &= "," & objRsData("tb2_H11504")
                    OutLine &= "," & objRsData("tb3_H17504")
                    OutLine &= "," & objRsData("tb1_H09604")
                    OutLine &= "," & objRsData("tb1_H09704")
                    OutLine &= "," & objRsData("tb1_H09804")
                    OutLine &= "," & objRsData("tb2_H11804")
                    OutLine &= "," & objRsData("tb3_H17804")
                    OutLine &= "," & objRsData("tb1_H09904")
                    OutLine &= "," & objRsData("tb1_H10004")
                    OutLine &= "," & objRsData("tb2_H13104")
                    OutLine &= "," & objRsData("tb2_H13204")
                    OutLine &= "," & objRsData("tb2_H15204")
                    OutLine &= "," & objRsData("tb3_H19204")
                    OutLine &= "," & objRsData("tb2_H13304")
                    OutLine &= "," & objRsData("tb2_H13404")
                    OutLine &= "," & objRsData("tb2_H13504")
                    OutLine &= "," & objRsData("tb2_H15504")
                    OutLine &= "," & objRsData("tb3_H19504")
                    OutLine &= "," & objRsData("tb2_H13604")
                    OutLine &= "," & objRsData("tb2_H13704")
                    OutLine &= "," & objRsData("tb2_H13804")
                    OutLine &= "," & objRsData("tb2_H15804")
                    OutLine &= "," & objRsData("tb3_H19804")
                    OutLine &= "," & objRsData("tb2_H13904")
                    OutLine &= "," & objRsData("tb2_H14004")
                    OutLine &= "," & objRsData("tb1_H091I")
                    OutLine &= "," & objRsData("tb1_H092I")
                    OutLine &= "," & objRsData("tb2_H112I")
                    OutLine &= "," & objRsData("tb3_H172I")
                    OutLine &= "," & objRsData("tb1_H093I")
                    OutLine &= "," & objRsData("tb1_H094I")
                    OutLine &= "," & objRsData("tb1_H095I")
                    OutLine &= "," & objRsData("tb2_H115I")
                    OutLine &= "," & objRsData("tb3_H175I")
                    OutLine &= "," & objRsData("tb1_H096I")
                    OutLine &= "," & objRsData("tb1_H097I")
                    OutLine &= "," & objRsData("tb1_H098I")
                    OutLine &= "," & objRsData("tb2_H118I")
                    OutLine &= "," & objRsData("tb3_H178I")
                    OutLine &= "," & objRsData("tb1_H099I")
                    OutLine &= "," & objRsData("tb1_H100I")
                    OutLine &= "," & objRsData("tb2_H131I")
                    OutLine &= "," & objRsData("tb2_H132I")
                    OutLine &= "," & objRsData("tb2_H152I")
                    OutLine &= "," & objRsData("tb3_H192I")
                    OutLine &= "," & objRsData("tb2_H133I")
                    OutLine &= "," & objRsData("tb2_H134I")
                    OutLine &= "," & objRsData("tb2_H135I")
                    OutLine &= "," & objRsData("tb2_H155I")
                    OutLine &= "," & objRsData("tb3_H195I")
                    OutLine &= "," & objRsData("tb2_H136I")
                    OutLine &= "," & objRsData("tb2_H137I")
                    OutLine &= "," & objRsData("tb2_H138I")
                    OutLine &= "," & objRsData("tb2_H158I")
                    OutLine &= "," & objRsData("tb3_H198I")
                    OutLine &= "," & objRsData("tb2_H139I")
                    OutLine &= "," & objRsData("tb2_H140I")

                    'CSV書込み
                    sw.WriteLine(CNM_CUT(OutLine))

                    ' Counted only after the line is written. Finally uses this count to decide
                    ' whether to keep the file and how much to add to CHKCNT.
                    OUTCNT += 1
                Loop
            End If

            'ＣＳＶ出力
            sw.Close()
            ' Cleared after the normal close so Finally does not close the writer a second time.
            sw_start = False

        Catch ex As System.Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception. OUTCNT is set to 0, so Finally still closes and deletes the file
            ' before this exception leaves the method.
            OUTCNT = 0
            ' Rethrown as a plain Exception, so a caller that needs the original exception type
            ' must look at InnerException.
            Throw New Exception("基21F4CSV出力 " & ex.Message, ex)
        Finally

            ' Still True only when the Try body was cut short after the writer opened. Closing
            ' here releases the file before the delete below tries to remove it.
            If sw_start Then
                sw.Close()
            End If
            '出力件数が0件ならファイルを削除
            If OUTCNT = 0 And File.Exists(pPATH) Then
                ' This runs in Finally, so it also clears the header-only or partly written file
                ' when an exception ends the method.
                File.Delete(pPATH)
            Else
                ' Reached when at least one row was written, or when the count is 0 but the file
                ' is already gone, in which case 0 is added. This method only adds to CHKCNT and
                ' never resets it.
                CHKCNT += OUTCNT
            End If

            ' Nothing when the query never ran, for example when writing the header failed.
            If objRsData IsNot Nothing Then
                objRsData.Dispose()
            End If

        End Try


        基21F4CSV出力 = True
    End Function

End Class
