Option Strict Off

Imports System.Web
Imports System.Web.Optimization
Imports System.IO
Imports System.Text

Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Microsoft

Imports System.Exception

Imports CHKIB.Consts

Partial Public Class CSVCLASS

    '********************************************************************************************
    '処理概要:24Ｆ1続CSV出力
    '引数　　:
    '戻り値　:なし
    '********************************************************************************************
    Public Function 基24F1続CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Writes one CSV for the year pﾈﾝﾄﾞ and the prefecture pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. It holds a header
        ' row and then one row per insurer, ordered by insurer number. A file that gets no data
        ' row is deleted; otherwise the number of rows written is added to CHKCNT. The function
        ' returns True or throws; it never returns False to a caller.
        Dim MaxPnoDs As OdbcDataReader = Nothing
        ' The query is built by appending one select-list entry per line. It has three key
        ' columns, 45 items for each of the suffixes 01, 02, 03 and 04, and 43 items ending in I,
        ' so 226 columns in all. Each CSV row has one field more, 227, because the name from
        ' 保険者マスタ is added after the key columns.
        Dim strSQLk As String = ""
        ' strOUT holds the text of one CSV line at a time. It is emptied at the start of every
        ' loop pass, so nothing from the previous insurer carries into the next line.
        Dim strOUT As String = ""
        ' WW_ERR starts as False. If the StreamWriter constructor below throws, the Try has not
        ' been entered yet, so neither the Catch prefix nor the Finally cleanup runs, and the
        ' exception reaches the caller as it was raised.
        Dim WW_ERR As Boolean = False
        ' The trailing space after select keeps the keyword apart from the first column, which is
        ' appended without a leading comma.
        strSQLk = "select "

        ' Every column is aliased with its table prefix, and the loop reads values by these
        ' aliases. An alias renamed here must also be renamed in the matching Item lookup, or the
        ' read fails for every row.
        strSQLk += " tb1.年度 As tb1_年度"
        ' The prefecture number is the second sort key. In each row it is also the TCD value used
        ' in the name lookup.
        strSQLk += ",tb1.都道府県番号 As tb1_都道府県番号"
        ' The insurer number is the third join and sort key. It fills the 市町村番号 column and is the
        ' HCD value used in the name lookup.
        strSQLk += ",tb1.保険者番号 As tb1_保険者番号"
        strSQLk += ",tb1.H01001 As tb1_H01001"
        strSQLk += ",tb1.H01101 As tb1_H01101"
        strSQLk += ",tb1.H01201 As tb1_H01201"
        strSQLk += ",tb1.H01301 As tb1_H01301"
        strSQLk += ",tb1.H01401 As tb1_H01401"
        strSQLk += ",tb1.H01501 As tb1_H01501"
        strSQLk += ",tb1.H01601 As tb1_H01601"
        strSQLk += ",tb1.H01701 As tb1_H01701"
        strSQLk += ",tb1.H01801 As tb1_H01801"
        strSQLk += ",tb1.H01901 As tb1_H01901"
        ' Item 021 does not exist, so the list jumps from H02001 to H02201. The header and the row
        ' skip #021 in the same way in every group.
        strSQLk += ",tb1.H02001 As tb1_H02001"
        strSQLk += ",tb1.H02201 As tb1_H02201"
        ' From here tb2 supplies items 023 to 026. The table an item comes from does not change
        ' its CSV position; only the order of the header lines and row lines does.
        strSQLk += ",tb2.H02301 As tb2_H02301"
        strSQLk += ",tb2.H02401 As tb2_H02401"
        strSQLk += ",tb2.H02501 As tb2_H02501"
        strSQLk += ",tb2.H02601 As tb2_H02601"
        ' tb3 supplies 037 to 040 and then 093 to 096. These two blocks sit side by side in the
        ' CSV even though their numbers are far apart.
        strSQLk += ",tb3.H03701 As tb3_H03701"
        strSQLk += ",tb3.H03801 As tb3_H03801"
        strSQLk += ",tb3.H03901 As tb3_H03901"
        strSQLk += ",tb3.H04001 As tb3_H04001"
        strSQLk += ",tb3.H09301 As tb3_H09301"
        strSQLk += ",tb3.H09401 As tb3_H09401"
        strSQLk += ",tb3.H09501 As tb3_H09501"
        strSQLk += ",tb3.H09601 As tb3_H09601"
        ' tb2 supplies 053 to 060. In the select list, the header and the row alike, they follow
        ' the 093 to 096 block.
        strSQLk += ",tb2.H05301 As tb2_H05301"
        strSQLk += ",tb2.H05401 As tb2_H05401"
        strSQLk += ",tb2.H05501 As tb2_H05501"
        strSQLk += ",tb2.H05601 As tb2_H05601"
        strSQLk += ",tb2.H05701 As tb2_H05701"
        strSQLk += ",tb2.H05801 As tb2_H05801"
        strSQLk += ",tb2.H05901 As tb2_H05901"
        strSQLk += ",tb2.H06001 As tb2_H06001"
        ' Item 041 sits after 060 rather than in numeric order. Order here does not affect the CSV
        ' because values are read by alias. In the header and in the row, though, #041 must stay
        ' at this same position, or every later column shifts by one.
        strSQLk += ",tb1.H04101 As tb1_H04101"
        ' After #041, tb2 supplies 063 to 066, then tb3 supplies 077 to 080 and 113 to 116.
        strSQLk += ",tb2.H06301 As tb2_H06301"
        strSQLk += ",tb2.H06401 As tb2_H06401"
        strSQLk += ",tb2.H06501 As tb2_H06501"
        strSQLk += ",tb2.H06601 As tb2_H06601"
        strSQLk += ",tb3.H07701 As tb3_H07701"
        strSQLk += ",tb3.H07801 As tb3_H07801"
        strSQLk += ",tb3.H07901 As tb3_H07901"
        strSQLk += ",tb3.H08001 As tb3_H08001"
        ' H11601 closes the 01 group at 45 items: 11 items from 010 to 020, then 022, and then
        ' blocks of 4, 4, 4, 8, 1, 4, 4 and 4.
        strSQLk += ",tb3.H11301 As tb3_H11301"
        strSQLk += ",tb3.H11401 As tb3_H11401"
        strSQLk += ",tb3.H11501 As tb3_H11501"
        strSQLk += ",tb3.H11601 As tb3_H11601"
        ' The 02 columns repeat the 01 list item for item, in the same order and from the same
        ' tables, and feed the A headings.
        strSQLk += ",tb1.H01002 As tb1_H01002"
        strSQLk += ",tb1.H01102 As tb1_H01102"
        strSQLk += ",tb1.H01202 As tb1_H01202"
        strSQLk += ",tb1.H01302 As tb1_H01302"
        strSQLk += ",tb1.H01402 As tb1_H01402"
        strSQLk += ",tb1.H01502 As tb1_H01502"
        strSQLk += ",tb1.H01602 As tb1_H01602"
        strSQLk += ",tb1.H01702 As tb1_H01702"
        strSQLk += ",tb1.H01802 As tb1_H01802"
        strSQLk += ",tb1.H01902 As tb1_H01902"
        strSQLk += ",tb1.H02002 As tb1_H02002"
        ' H02202 follows H02002 here as well, because 021 is skipped in this group too.
        strSQLk += ",tb1.H02202 As tb1_H02202"
        strSQLk += ",tb2.H02302 As tb2_H02302"
        strSQLk += ",tb2.H02402 As tb2_H02402"
        strSQLk += ",tb2.H02502 As tb2_H02502"
        strSQLk += ",tb2.H02602 As tb2_H02602"
        strSQLk += ",tb3.H03702 As tb3_H03702"
        strSQLk += ",tb3.H03802 As tb3_H03802"
        strSQLk += ",tb3.H03902 As tb3_H03902"
        strSQLk += ",tb3.H04002 As tb3_H04002"
        strSQLk += ",tb3.H09302 As tb3_H09302"
        strSQLk += ",tb3.H09402 As tb3_H09402"
        strSQLk += ",tb3.H09502 As tb3_H09502"
        strSQLk += ",tb3.H09602 As tb3_H09602"
        strSQLk += ",tb2.H05302 As tb2_H05302"
        strSQLk += ",tb2.H05402 As tb2_H05402"
        strSQLk += ",tb2.H05502 As tb2_H05502"
        strSQLk += ",tb2.H05602 As tb2_H05602"
        strSQLk += ",tb2.H05702 As tb2_H05702"
        strSQLk += ",tb2.H05802 As tb2_H05802"
        strSQLk += ",tb2.H05902 As tb2_H05902"
        strSQLk += ",tb2.H06002 As tb2_H06002"
        ' H04102 sits after H06002 here, as in the 01 group, matching the place of #041A in the
        ' header.
        strSQLk += ",tb1.H04102 As tb1_H04102"
        strSQLk += ",tb2.H06302 As tb2_H06302"
        strSQLk += ",tb2.H06402 As tb2_H06402"
        strSQLk += ",tb2.H06502 As tb2_H06502"
        strSQLk += ",tb2.H06602 As tb2_H06602"
        strSQLk += ",tb3.H07702 As tb3_H07702"
        strSQLk += ",tb3.H07802 As tb3_H07802"
        strSQLk += ",tb3.H07902 As tb3_H07902"
        strSQLk += ",tb3.H08002 As tb3_H08002"
        strSQLk += ",tb3.H11302 As tb3_H11302"
        strSQLk += ",tb3.H11402 As tb3_H11402"
        strSQLk += ",tb3.H11502 As tb3_H11502"
        strSQLk += ",tb3.H11602 As tb3_H11602"
        ' The 03 columns repeat the same 45-item list for the B headings.
        strSQLk += ",tb1.H01003 As tb1_H01003"
        strSQLk += ",tb1.H01103 As tb1_H01103"
        strSQLk += ",tb1.H01203 As tb1_H01203"
        strSQLk += ",tb1.H01303 As tb1_H01303"
        strSQLk += ",tb1.H01403 As tb1_H01403"
        strSQLk += ",tb1.H01503 As tb1_H01503"
        strSQLk += ",tb1.H01603 As tb1_H01603"
        strSQLk += ",tb1.H01703 As tb1_H01703"
        strSQLk += ",tb1.H01803 As tb1_H01803"
        strSQLk += ",tb1.H01903 As tb1_H01903"
        strSQLk += ",tb1.H02003 As tb1_H02003"
        strSQLk += ",tb1.H02203 As tb1_H02203"
        strSQLk += ",tb2.H02303 As tb2_H02303"
        strSQLk += ",tb2.H02403 As tb2_H02403"
        strSQLk += ",tb2.H02503 As tb2_H02503"
        strSQLk += ",tb2.H02603 As tb2_H02603"
        strSQLk += ",tb3.H03703 As tb3_H03703"
        strSQLk += ",tb3.H03803 As tb3_H03803"
        strSQLk += ",tb3.H03903 As tb3_H03903"
        strSQLk += ",tb3.H04003 As tb3_H04003"
        strSQLk += ",tb3.H09303 As tb3_H09303"
        strSQLk += ",tb3.H09403 As tb3_H09403"
        strSQLk += ",tb3.H09503 As tb3_H09503"
        strSQLk += ",tb3.H09603 As tb3_H09603"
        strSQLk += ",tb2.H05303 As tb2_H05303"
        strSQLk += ",tb2.H05403 As tb2_H05403"
        strSQLk += ",tb2.H05503 As tb2_H05503"
        strSQLk += ",tb2.H05603 As tb2_H05603"
        strSQLk += ",tb2.H05703 As tb2_H05703"
        strSQLk += ",tb2.H05803 As tb2_H05803"
        strSQLk += ",tb2.H05903 As tb2_H05903"
        strSQLk += ",tb2.H06003 As tb2_H06003"
        strSQLk += ",tb1.H04103 As tb1_H04103"
        strSQLk += ",tb2.H06303 As tb2_H06303"
        strSQLk += ",tb2.H06403 As tb2_H06403"
        strSQLk += ",tb2.H06503 As tb2_H06503"
        strSQLk += ",tb2.H06603 As tb2_H06603"
        strSQLk += ",tb3.H07703 As tb3_H07703"
        strSQLk += ",tb3.H07803 As tb3_H07803"
        strSQLk += ",tb3.H07903 As tb3_H07903"
        strSQLk += ",tb3.H08003 As tb3_H08003"
        strSQLk += ",tb3.H11303 As tb3_H11303"
        strSQLk += ",tb3.H11403 As tb3_H11403"
        strSQLk += ",tb3.H11503 As tb3_H11503"
        strSQLk += ",tb3.H11603 As tb3_H11603"
        ' The 04 columns repeat the same 45-item list for the C headings.
        strSQLk += ",tb1.H01004 As tb1_H01004"
        strSQLk += ",tb1.H01104 As tb1_H01104"
        strSQLk += ",tb1.H01204 As tb1_H01204"
        strSQLk += ",tb1.H01304 As tb1_H01304"
        strSQLk += ",tb1.H01404 As tb1_H01404"
        strSQLk += ",tb1.H01504 As tb1_H01504"
        strSQLk += ",tb1.H01604 As tb1_H01604"
        strSQLk += ",tb1.H01704 As tb1_H01704"
        strSQLk += ",tb1.H01804 As tb1_H01804"
        strSQLk += ",tb1.H01904 As tb1_H01904"
        strSQLk += ",tb1.H02004 As tb1_H02004"
        strSQLk += ",tb1.H02204 As tb1_H02204"
        strSQLk += ",tb2.H02304 As tb2_H02304"
        strSQLk += ",tb2.H02404 As tb2_H02404"
        strSQLk += ",tb2.H02504 As tb2_H02504"
        strSQLk += ",tb2.H02604 As tb2_H02604"
        strSQLk += ",tb3.H03704 As tb3_H03704"
        strSQLk += ",tb3.H03804 As tb3_H03804"
        strSQLk += ",tb3.H03904 As tb3_H03904"
        strSQLk += ",tb3.H04004 As tb3_H04004"
        strSQLk += ",tb3.H09304 As tb3_H09304"
        strSQLk += ",tb3.H09404 As tb3_H09404"
        strSQLk += ",tb3.H09504 As tb3_H09504"
        strSQLk += ",tb3.H09604 As tb3_H09604"
        strSQLk += ",tb2.H05304 As tb2_H05304"
        strSQLk += ",tb2.H05404 As tb2_H05404"
        strSQLk += ",tb2.H05504 As tb2_H05504"
        strSQLk += ",tb2.H05604 As tb2_H05604"
        strSQLk += ",tb2.H05704 As tb2_H05704"
        strSQLk += ",tb2.H05804 As tb2_H05804"
        strSQLk += ",tb2.H05904 As tb2_H05904"
        strSQLk += ",tb2.H06004 As tb2_H06004"
        strSQLk += ",tb1.H04104 As tb1_H04104"
        strSQLk += ",tb2.H06304 As tb2_H06304"
        strSQLk += ",tb2.H06404 As tb2_H06404"
        strSQLk += ",tb2.H06504 As tb2_H06504"
        strSQLk += ",tb2.H06604 As tb2_H06604"
        strSQLk += ",tb3.H07704 As tb3_H07704"
        strSQLk += ",tb3.H07804 As tb3_H07804"
        strSQLk += ",tb3.H07904 As tb3_H07904"
        strSQLk += ",tb3.H08004 As tb3_H08004"
        strSQLk += ",tb3.H11304 As tb3_H11304"
        strSQLk += ",tb3.H11404 As tb3_H11404"
        strSQLk += ",tb3.H11504 As tb3_H11504"
        strSQLk += ",tb3.H11604 As tb3_H11604"
        strSQLk += ",tb1.H011I As tb1_H011I"
        strSQLk += ",tb1.H012I As tb1_H012I"
        strSQLk += ",tb1.H013I As tb1_H013I"
        strSQLk += ",tb1.H014I As tb1_H014I"
        strSQLk += ",tb1.H015I As tb1_H015I"
        strSQLk += ",tb1.H016I As tb1_H016I"
        strSQLk += ",tb1.H017I As tb1_H017I"
        strSQLk += ",tb1.H018I As tb1_H018I"
        strSQLk += ",tb1.H019I As tb1_H019I"
        strSQLk += ",tb1.H020I As tb1_H020I"
        strSQLk += ",tb1.H022I As tb1_H022I"
        strSQLk += ",tb2.H023I As tb2_H023I"
        strSQLk += ",tb2.H024I As tb2_H024I"
        strSQLk += ",tb2.H025I As tb2_H025I"
        strSQLk += ",tb2.H026I As tb2_H026I"
        strSQLk += ",tb3.H037I As tb3_H037I"
        strSQLk += ",tb3.H038I As tb3_H038I"
        strSQLk += ",tb3.H039I As tb3_H039I"
        strSQLk += ",tb3.H040I As tb3_H040I"
        strSQLk += ",tb3.H093I As tb3_H093I"
        strSQLk += ",tb3.H094I As tb3_H094I"
        strSQLk += ",tb3.H095I As tb3_H095I"
        strSQLk += ",tb3.H096I As tb3_H096I"
        strSQLk += ",tb2.H053I As tb2_H053I"
        strSQLk += ",tb2.H054I As tb2_H054I"
        strSQLk += ",tb2.H055I As tb2_H055I"
        strSQLk += ",tb2.H056I As tb2_H056I"
        strSQLk += ",tb2.H057I As tb2_H057I"
        strSQLk += ",tb2.H058I As tb2_H058I"
        strSQLk += ",tb2.H059I As tb2_H059I"
        strSQLk += ",tb2.H060I As tb2_H060I"
        strSQLk += ",tb2.H063I As tb2_H063I"
        strSQLk += ",tb2.H064I As tb2_H064I"
        strSQLk += ",tb2.H065I As tb2_H065I"
        strSQLk += ",tb2.H066I As tb2_H066I"
        strSQLk += ",tb3.H077I As tb3_H077I"
        strSQLk += ",tb3.H078I As tb3_H078I"
        strSQLk += ",tb3.H079I As tb3_H079I"
        strSQLk += ",tb3.H080I As tb3_H080I"
        ' H113I to H116I end the select list. The from clause is appended right after them, so no
        ' trailing comma may be left here.
        strSQLk += ",tb3.H113I As tb3_H113I"
        strSQLk += ",tb3.H114I As tb3_H114I"
        strSQLk += ",tb3.H115I As tb3_H115I"
        strSQLk += ",tb3.H116I As tb3_H116I"

        ' tb1 supplies the year, prefecture and insurer number used for the key columns and for
        ' the name lookup.
        strSQLk += " from 様式24HF01N As tb1 "

        ' These are inner joins, so an insurer is exported only if all three tables hold a row
        ' with the same year, prefecture and insurer number.
        strSQLk += " inner join 様式24HF012N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The where clause that follows chooses rows by g選択. With 0 it keeps the single insurer
        ' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. With 1 it keeps every insurer whose 保険者マスタ row has SEL=1; an insurer with
        ' no master row gets NULL from the subquery and is left out. Any other value matches no
        ' row, so the file ends up deleted. The prefecture and insurer numbers pass through Val,
        ' so "13" becomes 13 and text with no leading digits becomes 0. The year is quoted with
        ' its single quotes doubled.
        strSQLk += " inner join 様式24HF013N As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        'WHERE 
        strSQLk += " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'" & "  " & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString(System.Globalization.CultureInfo.InvariantCulture) & "  " & " and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "


        'ORDER
        strSQLk += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F1続CSV出力 = False

        ' Code page 932 is Shift-JIS. The Japanese header names, the era text and the insurer
        ' names are all written in it.
        Dim en As Encoding = System.Text.Encoding.GetEncoding(932)

        ' 書き込むファイルが既に存在している場合は、上書きする
        Dim sw As StreamWriter = New StreamWriter(pPATH, False, en)
        ' WW_ERR stays True until the writer has been closed at the end of the Try block. Finally
        ' therefore closes it only when something failed on the way.
        WW_ERR = True
        ' Everything from the header write to closing the writer is inside this Try. A failure in
        ' the query, in reading a value or in a write is therefore wrapped by the Catch and then
        ' cleaned up by Finally.
        Try
            'ヘッダーセット 
            Dim strTITLE As String = ""

            ' Every header field is wrapped in double quotes. The first four name the key columns
            ' and the name column, and the rest carry item numbers.
            strTITLE += """年度"""
            strTITLE += ",""都道府県番号"""
            strTITLE += ",""市町村番号"""
            strTITLE += ",""市町村名"""
            strTITLE += ",""#010"""
            strTITLE += ",""#011"""
            strTITLE += ",""#012"""
            strTITLE += ",""#013"""
            strTITLE += ",""#014"""
            strTITLE += ",""#015"""
            strTITLE += ",""#016"""
            strTITLE += ",""#017"""
            strTITLE += ",""#018"""
            strTITLE += ",""#019"""
            strTITLE += ",""#020"""
            strTITLE += ",""#022"""
            strTITLE += ",""#023"""
            strTITLE += ",""#024"""
            strTITLE += ",""#025"""
            strTITLE += ",""#026"""
            strTITLE += ",""#037"""
            strTITLE += ",""#038"""
            strTITLE += ",""#039"""
            strTITLE += ",""#040"""

            ' #093 to #096 come before #053 to #060 here, the same order as in the select list and
            ' the row.
            strTITLE += ",""#093"""
            strTITLE += ",""#094"""
            strTITLE += ",""#095"""
            strTITLE += ",""#096"""
            strTITLE += ",""#053"""
            strTITLE += ",""#054"""
            strTITLE += ",""#055"""
            strTITLE += ",""#056"""
            strTITLE += ",""#057"""
            strTITLE += ",""#058"""
            strTITLE += ",""#059"""
            strTITLE += ",""#060"""
            ' #041 follows #060 here, matching the order in which the row is written.
            strTITLE += ",""#041"""

            strTITLE += ",""#063"""
            strTITLE += ",""#064"""
            strTITLE += ",""#065"""
            strTITLE += ",""#066"""
            strTITLE += ",""#077"""
            strTITLE += ",""#078"""
            strTITLE += ",""#079"""
            strTITLE += ",""#080"""
            strTITLE += ",""#113"""
            strTITLE += ",""#114"""
            strTITLE += ",""#115"""
            ' #116 is the 49th header field: four key headings plus 45 items. #010A is therefore
            ' field 50.
            strTITLE += ",""#116"""

            ' The A headings belong to the columns ending in 02.
            strTITLE += ",""#010A"""
            strTITLE += ",""#011A"""
            strTITLE += ",""#012A"""
            strTITLE += ",""#013A"""
            strTITLE += ",""#014A"""
            strTITLE += ",""#015A"""
            strTITLE += ",""#016A"""
            strTITLE += ",""#017A"""
            strTITLE += ",""#018A"""
            strTITLE += ",""#019A"""
            strTITLE += ",""#020A"""
            strTITLE += ",""#022A"""
            strTITLE += ",""#023A"""
            strTITLE += ",""#024A"""
            strTITLE += ",""#025A"""
            strTITLE += ",""#026A"""
            strTITLE += ",""#037A"""
            strTITLE += ",""#038A"""
            strTITLE += ",""#039A"""
            strTITLE += ",""#040A"""

            strTITLE += ",""#093A"""
            strTITLE += ",""#094A"""
            strTITLE += ",""#095A"""
            strTITLE += ",""#096A"""
            strTITLE += ",""#053A"""
            strTITLE += ",""#054A"""
            strTITLE += ",""#055A"""
            strTITLE += ",""#056A"""
            strTITLE += ",""#057A"""
            strTITLE += ",""#058A"""
            strTITLE += ",""#059A"""
            strTITLE += ",""#060A"""
            ' #041A follows #060A, the same slot that #041 takes in the bare group.
            strTITLE += ",""#041A"""

            strTITLE += ",""#063A"""
            strTITLE += ",""#064A"""
            strTITLE += ",""#065A"""
            strTITLE += ",""#066A"""
            strTITLE += ",""#077A"""
            strTITLE += ",""#078A"""
            strTITLE += ",""#079A"""
            strTITLE += ",""#080A"""
            strTITLE += ",""#113A"""
            strTITLE += ",""#114A"""
            strTITLE += ",""#115A"""
            ' #116A is field 94, so the B group begins at field 95.
            strTITLE += ",""#116A"""

            ' The B headings belong to the columns ending in 03.
            strTITLE += ",""#010B"""
            strTITLE += ",""#011B"""
            strTITLE += ",""#012B"""
            strTITLE += ",""#013B"""
            strTITLE += ",""#014B"""
            strTITLE += ",""#015B"""
            strTITLE += ",""#016B"""
            strTITLE += ",""#017B"""
            strTITLE += ",""#018B"""
            strTITLE += ",""#019B"""
            strTITLE += ",""#020B"""
            strTITLE += ",""#022B"""
            strTITLE += ",""#023B"""
            strTITLE += ",""#024B"""
            strTITLE += ",""#025B"""
            strTITLE += ",""#026B"""
            strTITLE += ",""#037B"""
            strTITLE += ",""#038B"""
            strTITLE += ",""#039B"""
            strTITLE += ",""#040B"""

            strTITLE += ",""#093B"""
            strTITLE += ",""#094B"""
            strTITLE += ",""#095B"""
            strTITLE += ",""#096B"""
            strTITLE += ",""#053B"""
            strTITLE += ",""#054B"""
            strTITLE += ",""#055B"""
            strTITLE += ",""#056B"""
            strTITLE += ",""#057B"""
            strTITLE += ",""#058B"""
            strTITLE += ",""#059B"""
            strTITLE += ",""#060B"""
            strTITLE += ",""#041B"""

            strTITLE += ",""#063B"""
            strTITLE += ",""#064B"""
            strTITLE += ",""#065B"""
            strTITLE += ",""#066B"""
            strTITLE += ",""#077B"""
            strTITLE += ",""#078B"""
            strTITLE += ",""#079B"""
            strTITLE += ",""#080B"""
            strTITLE += ",""#113B"""
            strTITLE += ",""#114B"""
            strTITLE += ",""#115B"""
            ' #116B is field 139, so the C group begins at field 140.
            strTITLE += ",""#116B"""

            ' The C headings belong to the columns ending in 04.
            strTITLE += ",""#010C"""
            strTITLE += ",""#011C"""
            strTITLE += ",""#012C"""
            strTITLE += ",""#013C"""
            strTITLE += ",""#014C"""
            strTITLE += ",""#015C"""
            strTITLE += ",""#016C"""
            strTITLE += ",""#017C"""
            strTITLE += ",""#018C"""
            strTITLE += ",""#019C"""
            strTITLE += ",""#020C"""
            strTITLE += ",""#022C"""
            strTITLE += ",""#023C"""
            strTITLE += ",""#024C"""
            strTITLE += ",""#025C"""
            strTITLE += ",""#026C"""
            strTITLE += ",""#037C"""
            strTITLE += ",""#038C"""
            strTITLE += ",""#039C"""
            strTITLE += ",""#040C"""

            strTITLE += ",""#093C"""
            strTITLE += ",""#094C"""
            strTITLE += ",""#095C"""
            strTITLE += ",""#096C"""
            strTITLE += ",""#053C"""
            strTITLE += ",""#054C"""
            strTITLE += ",""#055C"""
            strTITLE += ",""#056C"""
            strTITLE += ",""#057C"""
            strTITLE += ",""#058C"""
            strTITLE += ",""#059C"""
            strTITLE += ",""#060C"""
            strTITLE += ",""#041C"""

            strTITLE += ",""#063C"""
            strTITLE += ",""#064C"""
            strTITLE += ",""#065C"""
            strTITLE += ",""#066C"""
            strTITLE += ",""#077C"""
            strTITLE += ",""#078C"""
            strTITLE += ",""#079C"""
            strTITLE += ",""#080C"""
            strTITLE += ",""#113C"""
            strTITLE += ",""#114C"""
            strTITLE += ",""#115C"""
            strTITLE += ",""#116C"""

            strTITLE += ",""#011I"""
            strTITLE += ",""#012I"""
            strTITLE += ",""#013I"""
            strTITLE += ",""#014I"""
            strTITLE += ",""#015I"""
            strTITLE += ",""#016I"""
            strTITLE += ",""#017I"""
            strTITLE += ",""#018I"""
            strTITLE += ",""#019I"""
            strTITLE += ",""#020I"""
            strTITLE += ",""#022I"""
            strTITLE += ",""#023I"""
            strTITLE += ",""#024I"""
            strTITLE += ",""#025I"""
            strTITLE += ",""#026I"""
            strTITLE += ",""#037I"""
            strTITLE += ",""#038I"""
            strTITLE += ",""#039I"""
            strTITLE += ",""#040I"""

            strTITLE += ",""#093I"""
            strTITLE += ",""#094I"""
            strTITLE += ",""#095I"""
            strTITLE += ",""#096I"""
            strTITLE += ",""#053I"""
            strTITLE += ",""#054I"""
            strTITLE += ",""#055I"""
            strTITLE += ",""#056I"""
            strTITLE += ",""#057I"""
            strTITLE += ",""#058I"""
            strTITLE += ",""#059I"""
            strTITLE += ",""#060I"""
            ' #063I follows #060I directly, in the slot that #041I would otherwise take.
            strTITLE += ",""#063I"""
            strTITLE += ",""#064I"""
            strTITLE += ",""#065I"""
            strTITLE += ",""#066I"""
            strTITLE += ",""#077I"""
            strTITLE += ",""#078I"""
            strTITLE += ",""#079I"""
            strTITLE += ",""#080I"""
            strTITLE += ",""#113I"""
            strTITLE += ",""#114I"""
            strTITLE += ",""#115I"""
            ' #116I is the 227th and last header field. Each data line must end on the same count.
            strTITLE += ",""#116I"""

            ' The header is written before the query runs. If the query returns nothing or fails,
            ' Finally later deletes this header-only file.
            sw.WriteLine(strTITLE)

            ' OUTCNT counts only the rows this call writes. Finally uses it to decide between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0

            'SELECT文の設定(マスタを読む為のSELECT結合)
            MaxPnoDs = DBC.ExecuteSql2(strSQLk)

            ' With an empty result only the header has been written. OUTCNT stays 0 and Finally
            ' removes the file.
            If MaxPnoDs.HasRows Then
                ' Read moves forward one row at a time. Because of the ORDER BY, the lines come
                ' out sorted by year, prefecture and insurer number.
                While MaxPnoDs.Read
                    ' The year value is converted to Date here under Option Strict Off. A value
                    ' that cannot be converted throws, and the Catch then zeroes OUTCNT, so the
                    ' file is deleted.
                    Dim wkDate As Date = MaxPnoDs("tb1_年度")

                    ' Clearing strOUT here keeps each line limited to a single insurer.
                    strOUT = ""
                    ' The year is written through GetWareki2 with the format "ggJJ年度" and enclosed
                    ' in quotes.
                    strOUT += """" & GetWareki2(MaxPnoDs("tb1_年度"), "ggJJ年度") & """"
                    ' The prefecture number is zero-padded to two digits, so 5 becomes "05".
                    strOUT += "," & Val(MaxPnoDs.Item("tb1_都道府県番号")).ToString("00")
                    ' The insurer number is padded to three digits, so 7 becomes "007". 1234 stays
                    ' "1234", because the format pads but never cuts. This value fills the third
                    ' header column, 市町村番号.
                    strOUT += "," & Val(MaxPnoDs.Item("tb1_保険者番号")).ToString("000")
                    ' The name is looked up in 保険者マスタ.HNM using this row's prefecture and insurer
                    ' numbers. It fills the fourth header column, 市町村名, and is always enclosed in
                    ' quotes.
                    strOUT += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & MaxPnoDs.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & MaxPnoDs.Item("tb1_保険者番号")) & """"

                    ' Only the first item of each group is quoted, and only when it holds a
                    ' non-empty value. NULL or an empty string gives a bare empty field. AndAlso
                    ' keeps Length from being read on DBNull.
                    strOUT += "," & If(Not IsDBNull(MaxPnoDs.Item("tb1_H01001")) AndAlso MaxPnoDs.Item("tb1_H01001").Length > 0, """" & Replace(CStr(MaxPnoDs.Item("tb1_H01001")), """", """""") & """", "")
                    ' The remaining items of the group are appended with & alone. They get no
                    ' quotes and no doubled quote marks, unlike the first item above.
                    strOUT += "," & MaxPnoDs.Item("tb1_H01101")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01201")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01301")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01401")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01501")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01601")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01701")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01801")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01901")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02001")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02201")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02301")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02401")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02501")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02601")
                    ' tb3_H03701 is field 21: four key fields, 11 items from 010 to 020, then 022,
                    ' then 023 to 026.
                    strOUT += "," & MaxPnoDs.Item("tb3_H03701")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03801")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03901")
                    ' tb3_H04001 is field 24, the last of the 037 to 040 block, directly before
                    ' the 093 block.
                    strOUT += "," & MaxPnoDs.Item("tb3_H04001")

                    strOUT += "," & MaxPnoDs.Item("tb3_H09301")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09401")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09501")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09601")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05301")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05401")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05501")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05601")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05701")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05801")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05901")
                    ' H06001 is field 36: 093 to 096 fill fields 25 to 28 and 053 to 060 fill
                    ' fields 29 to 36, so the 041 value that follows lands on field 37.
                    strOUT += "," & MaxPnoDs.Item("tb2_H06001")
                    ' Item 041 is written after 060 to match the position of #041 in the header;
                    ' moving it in only one of the two misaligns the rest of the row.
                    strOUT += "," & MaxPnoDs.Item("tb1_H04101")

                    ' H06301 is field 38, right after the 041 value at field 37, and lines up
                    ' under #063.
                    strOUT += "," & MaxPnoDs.Item("tb2_H06301")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06401")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06501")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06601")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07701")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07801")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07901")
                    strOUT += "," & MaxPnoDs.Item("tb3_H08001")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11301")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11401")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11501")
                    ' H11601 is the 45th value of the bare group and field 49, under #116.
                    strOUT += "," & MaxPnoDs.Item("tb3_H11601")

                    ' This uses the same quoting rule as the first item of the 01 group, for the A
                    ' group.
                    strOUT += "," & If(Not IsDBNull(MaxPnoDs.Item("tb1_H01002")) AndAlso MaxPnoDs.Item("tb1_H01002").Length > 0, """" & Replace(CStr(MaxPnoDs.Item("tb1_H01002")), """", """""") & """", "")
                    ' As in the bare group, every A value after the first is written unquoted.
                    strOUT += "," & MaxPnoDs.Item("tb1_H01102")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01202")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01302")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01402")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01502")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01602")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01702")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01802")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01902")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02002")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02202")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02302")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02402")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02502")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02602")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03702")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03802")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03902")
                    strOUT += "," & MaxPnoDs.Item("tb3_H04002")

                    strOUT += "," & MaxPnoDs.Item("tb3_H09302")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09402")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09502")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09602")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05302")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05402")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05502")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05602")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05702")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05802")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05902")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06002")
                    ' H04102 sits after H06002 here, lining up with #041A.
                    strOUT += "," & MaxPnoDs.Item("tb1_H04102")

                    strOUT += "," & MaxPnoDs.Item("tb2_H06302")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06402")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06502")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06602")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07702")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07802")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07902")
                    strOUT += "," & MaxPnoDs.Item("tb3_H08002")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11302")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11402")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11502")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11602")

                    ' This uses the same quoting rule as the first item of the 01 group, for the B
                    ' group.
                    strOUT += "," & If(Not IsDBNull(MaxPnoDs.Item("tb1_H01003")) AndAlso MaxPnoDs.Item("tb1_H01003").Length > 0, """" & Replace(CStr(MaxPnoDs.Item("tb1_H01003")), """", """""") & """", "")
                    ' Every B value after the first is written unquoted, the same as in the other
                    ' groups.
                    strOUT += "," & MaxPnoDs.Item("tb1_H01103")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01203")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01303")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01403")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01503")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01603")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01703")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01803")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01903")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02003")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02203")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02303")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02403")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02503")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02603")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03703")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03803")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03903")
                    strOUT += "," & MaxPnoDs.Item("tb3_H04003")

                    strOUT += "," & MaxPnoDs.Item("tb3_H09303")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09403")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09503")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09603")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05303")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05403")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05503")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05603")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05703")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05803")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05903")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06003")
                    ' H04103 sits after H06003, lining up with #041B.
                    strOUT += "," & MaxPnoDs.Item("tb1_H04103")

                    strOUT += "," & MaxPnoDs.Item("tb2_H06303")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06403")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06503")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06603")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07703")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07803")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07903")
                    strOUT += "," & MaxPnoDs.Item("tb3_H08003")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11303")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11403")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11503")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11603")

                    ' This uses the same quoting rule as the first item of the 01 group, for the C
                    ' group.
                    strOUT += "," & If(Not IsDBNull(MaxPnoDs.Item("tb1_H01004")) AndAlso MaxPnoDs.Item("tb1_H01004").Length > 0, """" & Replace(CStr(MaxPnoDs.Item("tb1_H01004")), """", """""") & """", "")
                    ' Every C value after the first is written unquoted as well.
                    strOUT += "," & MaxPnoDs.Item("tb1_H01104")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01204")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01304")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01404")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01504")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01604")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01704")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01804")
                    strOUT += "," & MaxPnoDs.Item("tb1_H01904")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02004")
                    strOUT += "," & MaxPnoDs.Item("tb1_H02204")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02304")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02404")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02504")
                    strOUT += "," & MaxPnoDs.Item("tb2_H02604")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03704")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03804")
                    strOUT += "," & MaxPnoDs.Item("tb3_H03904")
                    strOUT += "," & MaxPnoDs.Item("tb3_H04004")

                    ' In the C group these four values fill fields 160 to 163, since the group
                    ' begins at field 140.
                    strOUT += "," & MaxPnoDs.Item("tb3_H09304")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09404")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09504")
                    strOUT += "," & MaxPnoDs.Item("tb3_H09604")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05304")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05404")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05504")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05604")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05704")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05804")
                    strOUT += "," & MaxPnoDs.Item("tb2_H05904")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06004")
                    ' H04104 sits after H06004, lining up with #041C.
                    strOUT += "," & MaxPnoDs.Item("tb1_H04104")

                    strOUT += "," & MaxPnoDs.Item("tb2_H06304")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06404")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06504")
                    strOUT += "," & MaxPnoDs.Item("tb2_H06604")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07704")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07804")
                    strOUT += "," & MaxPnoDs.Item("tb3_H07904")
                    strOUT += "," & MaxPnoDs.Item("tb3_H08004")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11304")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11404")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11504")
                    strOUT += "," & MaxPnoDs.Item("tb3_H11604")

                    strOUT += "," & MaxPnoDs.Item("tb1_H011I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H012I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H013I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H014I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H015I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H016I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H017I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H018I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H019I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H020I")
                    strOUT += "," & MaxPnoDs.Item("tb1_H022I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H023I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H024I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H025I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H026I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H037I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H038I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H039I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H040I")

                    strOUT += "," & MaxPnoDs.Item("tb3_H093I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H094I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H095I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H096I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H053I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H054I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H055I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H056I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H057I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H058I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H059I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H060I")
                    ' H063I follows H060I directly, matching #063I right after #060I in the
                    ' header.
                    strOUT += "," & MaxPnoDs.Item("tb2_H063I")

                    strOUT += "," & MaxPnoDs.Item("tb2_H064I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H065I")
                    strOUT += "," & MaxPnoDs.Item("tb2_H066I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H077I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H078I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H079I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H080I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H113I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H114I")
                    strOUT += "," & MaxPnoDs.Item("tb3_H115I")
                    ' H116I is field 227, so the line now has as many fields as the header.
                    strOUT += "," & MaxPnoDs.Item("tb3_H116I")

                    ' The whole row passes through CNM_CUT before it is written. OUTCNT only
                    ' counts rows that reached this call.
                    sw.WriteLine(CNM_CUT(strOUT))

                    ' OUTCNT goes up by one for each line written. With three matching insurers it
                    ' ends at 3, and Finally adds 3 to CHKCNT.
                    OUTCNT = OUTCNT + 1

                End While
            End If

            ' Closing the writer flushes its buffered text to pPATH. It happens before WW_ERR is
            ' cleared, so if Close itself throws, Finally calls Close a second time.
            sw.Close()

            ' From here on, Finally treats the writer as already closed and does not touch it.
            WW_ERR = False
        Catch ex As Exception
            ' The message gets the method name as a prefix, and the original exception is kept as
            ' InnerException. Because the exception is rethrown, the Return below is skipped on
            ' failure.
            OUTCNT = 0
            ' OUTCNT was set to 0 just before this. So on any failure, Finally deletes the file,
            ' even one that already held data lines, and CHKCNT is not increased.
            Throw New Exception("基24F1続CSV出力 " & ex.Message, ex)
        Finally
            ' The writer has to be closed before the delete below. File.Delete fails on a file
            ' that this StreamWriter still holds open.
            If WW_ERR Then
                ' On the failure path this is the only place the writer is closed, and it has to
                ' run before the File.Delete below.
                sw.Close()
            End If

            ' This runs on both success and failure. When no data row was written, the header-only
            ' file is removed and CHKCNT is left unchanged; otherwise OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                ' With OUTCNT at 0 the file is removed, whether the query matched nothing or a
                ' failure was caught above.
                File.Delete(pPATH)
            Else
                ' CHKCNT is a running total across calls. If it is 10 before the call and 4 lines
                ' are written, it ends at 14. When OUTCNT is 0 but pPATH does not exist, this
                ' branch also runs and adds 0.
                CHKCNT += OUTCNT
            End If

            ' MaxPnoDs is still Nothing when the failure came before ExecuteSql2 returned, for
            ' example while writing the header. This check keeps Dispose from being called on
            ' Nothing.
            If MaxPnoDs IsNot Nothing Then
                ' The reader is disposed last, after the file has been closed and then either
                ' deleted or counted, on success and on failure alike.
                MaxPnoDs.Dispose()
            End If

        End Try
        ' Every normal exit returns True. Failures leave through the exception above, so the False
        ' assigned before the writer was opened never reaches a caller.
        Return True
    End Function

End Class
