Option Strict Off
Option Explicit On
Imports System.Web
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Web.UI.WebControls
Imports System.Math
Imports CHKIB.COM.CMN99
Imports CHKIB.COM


Partial Public Class CSVCLASS


    '********************************************************************************
    '　処理概要：24F1帳票抽出ＣＳＶ出力クラス
    '　引　数　：[IN]    g選択		: 選択区分
    '　　　　　　[IN]    pPATH		: 出力ファイルパス
    '　　　　　　[IN]    pﾈﾝﾄﾞ		: 年度
    '　　　　　　[IN]    pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ    : 都道府県番号
    '　　　　　　[IN]    pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ	    : 保険者番号
    '　戻り値　：Boolean
    '********************************************************************************
    Public Function 基24F1CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Exports one year's statistics for one prefecture as a Shift-JIS CSV file. The method
        ' never returns False: False is only the value while the method runs, and every failure
        ' leaves as an exception. OUTCNT holds the rows written by this call and CHKCNT
        ' accumulates across calls.
        Dim readerM As OdbcDataReader = Nothing
        ' strSQL is built up in pieces across the select list, the joins and the filter, and is
        ' passed once to DBC.ExecuteSql2. Nothing reaches the database until the whole string is
        ' complete, so a typo anywhere in it shows up only when that single call fails inside the
        ' Try.
        Dim strSQL As String = ""
        ' strCSV holds one output line at a time. It is cleared at the start of each row, passed
        ' through CNM_CUT to WriteLine, and then rebuilt for the next row, so no text carries over
        ' from one insurer to the next.
        Dim strCSV As String = ""
        ' This flag is True while the writer is open and not yet closed by the normal path.
        ' Finally uses it to decide whether it still has to close the file.
        Dim sFLG As Boolean = False

        '１）SQL文の設定
        strSQL = "select "

        ' Every column is aliased with its table prefix (tb1_, tb2_, tb3_). The row loop reads
        ' values by these alias names, so renaming an alias here means changing the matching
        ' readerM(...) key below.
        strSQL += " tb1.年度 As tb1_年度"
        ' Prefecture and insurer are selected from tb1 only. Because both joins require equal
        ' year, prefecture and insurer in tb2 and tb3, reading them from either of those tables
        ' would give the same values for every joined row.
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        ' 保険者番号 feeds two places in the row loop: the zero-padded insurer column and the TCD/HCD
        ' condition of the 保険者マスタ name lookup.
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        '①登録・削除　被保険者数
        strSQL += ",tb1.H01001 As tb1_H01001"
        ' The select list repeats one layout four times, with column suffixes 01, 02, 03 and 04,
        ' and then adds a fifth layout with suffix I. In each numbered layout the tb1 series runs
        ' from H010 to H020 and then jumps to H022. Number 021 appears neither here nor in the
        ' header, so the two lists stay aligned.
        strSQL += ",tb1.H01101 As tb1_H01101"
        strSQL += ",tb1.H01201 As tb1_H01201"
        strSQL += ",tb1.H01301 As tb1_H01301"
        strSQL += ",tb1.H01401 As tb1_H01401"
        strSQL += ",tb1.H01501 As tb1_H01501"
        strSQL += ",tb1.H01601 As tb1_H01601"
        strSQL += ",tb1.H01701 As tb1_H01701"
        strSQL += ",tb1.H01801 As tb1_H01801"
        strSQL += ",tb1.H01901 As tb1_H01901"
        strSQL += ",tb1.H02001 As tb1_H02001"
        ' H022 closes the tb1 series of this block. Per numbered block, tb1 contributes these 12
        ' columns plus H041 further down, 13 in all.
        strSQL += ",tb1.H02201 As tb1_H02201"
        '②健診実施計画
        strSQL += ",tb2.H02301 As tb2_H02301"
        ' tb2 supplies H023 to H026 here, and later H053 to H060 and H063 to H066. That is 16 of
        ' the 45 value columns in each numbered block.
        strSQL += ",tb2.H02401 As tb2_H02401"
        strSQL += ",tb2.H02501 As tb2_H02501"
        strSQL += ",tb2.H02601 As tb2_H02601"
        '③健診受診者数(人)
        strSQL += ",tb3.H03701 As tb3_H03701"
        ' tb3 supplies H037 to H040, H093 to H096, H077 to H080 and H113 to H116, which is 16
        ' columns per numbered block. Adding 13 from tb1 and 16 from tb2 gives the 45 values each
        ' numbered block writes.
        strSQL += ",tb3.H03801 As tb3_H03801"
        strSQL += ",tb3.H03901 As tb3_H03901"
        strSQL += ",tb3.H04001 As tb3_H04001"
        ' H093 to H096 are selected right after H040, and they take that same place in the header
        ' and the row, where "#093" follows "#040" even though the numbers are not in sequence.
        strSQL += ",tb3.H09301 As tb3_H09301"
        strSQL += ",tb3.H09401 As tb3_H09401"
        strSQL += ",tb3.H09501 As tb3_H09501"
        strSQL += ",tb3.H09601 As tb3_H09601"
        '④行動計画の策定(人)
        strSQL += ",tb2.H05301 As tb2_H05301"
        strSQL += ",tb2.H05401 As tb2_H05401"
        strSQL += ",tb2.H05501 As tb2_H05501"
        strSQL += ",tb2.H05601 As tb2_H05601"
        strSQL += ",tb2.H05701 As tb2_H05701"
        strSQL += ",tb2.H05801 As tb2_H05801"
        strSQL += ",tb2.H05901 As tb2_H05901"
        strSQL += ",tb2.H06001 As tb2_H06001"
        '動機付け支援
        strSQL += ",tb1.H04101 As tb1_H04101"
        '⑥積極的支援特定保険指導(人)
        strSQL += ",tb2.H06301 As tb2_H06301"
        ' H041 comes from tb1 between two tb2 groups. In SQL the select order only defines the
        ' aliases, because the loop reads by name. Keeping the select list in header order still
        ' lets the three lists be checked against each other line by line.
        strSQL += ",tb2.H06401 As tb2_H06401"
        strSQL += ",tb2.H06501 As tb2_H06501"
        strSQL += ",tb2.H06601 As tb2_H06601"
        '⑦３年評価のアウトカム評価
        strSQL += ",tb3.H07701 As tb3_H07701"
        strSQL += ",tb3.H07801 As tb3_H07801"
        strSQL += ",tb3.H07901 As tb3_H07901"
        strSQL += ",tb3.H08001 As tb3_H08001"
        '１１①保険者の特定健診等の実施状況（個別健診）(人)
        strSQL += ",tb3.H11301 As tb3_H11301"
        strSQL += ",tb3.H11401 As tb3_H11401"
        strSQL += ",tb3.H11501 As tb3_H11501"
        ' With H113 to H116 the suffix 01 block reaches 45 columns, the same count that the
        ' unlettered header group and the first block of the row loop use.
        strSQL += ",tb3.H11601 As tb3_H11601"


        '①登録・削除　被保険者数
        strSQL += ",tb1.H01002 As tb1_H01002"
        ' This block has the same 45-column layout as the suffix 01 block, with only the last two
        ' digits of each name changed. A column added to one numbered block has to be added to all
        ' four, to the header, and to the row loop, or the field positions shift.
        strSQL += ",tb1.H01102 As tb1_H01102"
        strSQL += ",tb1.H01202 As tb1_H01202"
        strSQL += ",tb1.H01302 As tb1_H01302"
        strSQL += ",tb1.H01402 As tb1_H01402"
        strSQL += ",tb1.H01502 As tb1_H01502"
        strSQL += ",tb1.H01602 As tb1_H01602"
        strSQL += ",tb1.H01702 As tb1_H01702"
        strSQL += ",tb1.H01802 As tb1_H01802"
        strSQL += ",tb1.H01902 As tb1_H01902"
        strSQL += ",tb1.H02002 As tb1_H02002"
        strSQL += ",tb1.H02202 As tb1_H02202"
        '②健診実施計画
        strSQL += ",tb2.H02302 As tb2_H02302"
        strSQL += ",tb2.H02402 As tb2_H02402"
        strSQL += ",tb2.H02502 As tb2_H02502"
        strSQL += ",tb2.H02602 As tb2_H02602"
        '③健診受診者数(人)
        strSQL += ",tb3.H03702 As tb3_H03702"
        strSQL += ",tb3.H03802 As tb3_H03802"
        strSQL += ",tb3.H03902 As tb3_H03902"
        strSQL += ",tb3.H04002 As tb3_H04002"
        strSQL += ",tb3.H09302 As tb3_H09302"
        strSQL += ",tb3.H09402 As tb3_H09402"
        strSQL += ",tb3.H09502 As tb3_H09502"
        strSQL += ",tb3.H09602 As tb3_H09602"
        '④行動計画の策定(人)
        strSQL += ",tb2.H05302 As tb2_H05302"
        strSQL += ",tb2.H05402 As tb2_H05402"
        strSQL += ",tb2.H05502 As tb2_H05502"
        strSQL += ",tb2.H05602 As tb2_H05602"
        strSQL += ",tb2.H05702 As tb2_H05702"
        strSQL += ",tb2.H05802 As tb2_H05802"
        strSQL += ",tb2.H05902 As tb2_H05902"
        strSQL += ",tb2.H06002 As tb2_H06002"
        '動機付け支援
        strSQL += ",tb1.H04102 As tb1_H04102"
        '⑥積極的支援特定保険指導(人)
        strSQL += ",tb2.H06302 As tb2_H06302"
        strSQL += ",tb2.H06402 As tb2_H06402"
        strSQL += ",tb2.H06502 As tb2_H06502"
        strSQL += ",tb2.H06602 As tb2_H06602"
        '⑦３年評価のアウトカム評価
        strSQL += ",tb3.H07702 As tb3_H07702"
        strSQL += ",tb3.H07802 As tb3_H07802"
        strSQL += ",tb3.H07902 As tb3_H07902"
        strSQL += ",tb3.H08002 As tb3_H08002"
        '１１①保険者の特定健診等の実施状況（個別健診）
        strSQL += ",tb3.H11302 As tb3_H11302"
        strSQL += ",tb3.H11402 As tb3_H11402"
        strSQL += ",tb3.H11502 As tb3_H11502"
        strSQL += ",tb3.H11602 As tb3_H11602"

        '①登録・削除　被保険者数
        strSQL += ",tb1.H01003 As tb1_H01003"
        ' Each alias in this suffix 03 block is read again by name in the row loop. An alias that
        ' is not in the select list makes the reader's name lookup throw when the first row is
        ' built, and that exception ends in the Catch below.
        strSQL += ",tb1.H01103 As tb1_H01103"
        strSQL += ",tb1.H01203 As tb1_H01203"
        strSQL += ",tb1.H01303 As tb1_H01303"
        strSQL += ",tb1.H01403 As tb1_H01403"
        strSQL += ",tb1.H01503 As tb1_H01503"
        strSQL += ",tb1.H01603 As tb1_H01603"
        strSQL += ",tb1.H01703 As tb1_H01703"
        strSQL += ",tb1.H01803 As tb1_H01803"
        strSQL += ",tb1.H01903 As tb1_H01903"
        strSQL += ",tb1.H02003 As tb1_H02003"
        strSQL += ",tb1.H02203 As tb1_H02203"
        '②健診実施計画
        strSQL += ",tb2.H02303 As tb2_H02303"
        strSQL += ",tb2.H02403 As tb2_H02403"
        strSQL += ",tb2.H02503 As tb2_H02503"
        strSQL += ",tb2.H02603 As tb2_H02603"
        '③健診受診者数(人)
        strSQL += ",tb3.H03703 As tb3_H03703"
        strSQL += ",tb3.H03803 As tb3_H03803"
        strSQL += ",tb3.H03903 As tb3_H03903"
        strSQL += ",tb3.H04003 As tb3_H04003"
        strSQL += ",tb3.H09303 As tb3_H09303"
        strSQL += ",tb3.H09403 As tb3_H09403"
        strSQL += ",tb3.H09503 As tb3_H09503"
        strSQL += ",tb3.H09603 As tb3_H09603"
        '④行動計画の策定(人)
        strSQL += ",tb2.H05303 As tb2_H05303"
        strSQL += ",tb2.H05403 As tb2_H05403"
        strSQL += ",tb2.H05503 As tb2_H05503"
        strSQL += ",tb2.H05603 As tb2_H05603"
        strSQL += ",tb2.H05703 As tb2_H05703"
        strSQL += ",tb2.H05803 As tb2_H05803"
        strSQL += ",tb2.H05903 As tb2_H05903"
        strSQL += ",tb2.H06003 As tb2_H06003"
        '動機付け支援
        strSQL += ",tb1.H04103 As tb1_H04103"
        '⑥積極的支援特定保険指導(人)
        strSQL += ",tb2.H06303 As tb2_H06303"
        strSQL += ",tb2.H06403 As tb2_H06403"
        strSQL += ",tb2.H06503 As tb2_H06503"
        strSQL += ",tb2.H06603 As tb2_H06603"
        '⑦３年評価のアウトカム評価
        strSQL += ",tb3.H07703 As tb3_H07703"
        strSQL += ",tb3.H07803 As tb3_H07803"
        strSQL += ",tb3.H07903 As tb3_H07903"
        strSQL += ",tb3.H08003 As tb3_H08003"
        '１１①保険者の特定健診等の実施状況（個別健診）
        strSQL += ",tb3.H11303 As tb3_H11303"
        strSQL += ",tb3.H11403 As tb3_H11403"
        strSQL += ",tb3.H11503 As tb3_H11503"
        strSQL += ",tb3.H11603 As tb3_H11603"

        '①登録・削除　被保険者数
        strSQL += ",tb1.H01004 As tb1_H01004"
        strSQL += ",tb1.H01104 As tb1_H01104"
        strSQL += ",tb1.H01204 As tb1_H01204"
        strSQL += ",tb1.H01304 As tb1_H01304"
        strSQL += ",tb1.H01404 As tb1_H01404"
        strSQL += ",tb1.H01504 As tb1_H01504"
        strSQL += ",tb1.H01604 As tb1_H01604"
        strSQL += ",tb1.H01704 As tb1_H01704"
        strSQL += ",tb1.H01804 As tb1_H01804"
        strSQL += ",tb1.H01904 As tb1_H01904"
        strSQL += ",tb1.H02004 As tb1_H02004"
        strSQL += ",tb1.H02204 As tb1_H02204"
        '②健診実施計画
        strSQL += ",tb2.H02304 As tb2_H02304"
        strSQL += ",tb2.H02404 As tb2_H02404"
        strSQL += ",tb2.H02504 As tb2_H02504"
        strSQL += ",tb2.H02604 As tb2_H02604"
        '③健診受診者数(人)
        strSQL += ",tb3.H03704 As tb3_H03704"
        strSQL += ",tb3.H03804 As tb3_H03804"
        strSQL += ",tb3.H03904 As tb3_H03904"
        strSQL += ",tb3.H04004 As tb3_H04004"
        strSQL += ",tb3.H09304 As tb3_H09304"
        strSQL += ",tb3.H09404 As tb3_H09404"
        strSQL += ",tb3.H09504 As tb3_H09504"
        strSQL += ",tb3.H09604 As tb3_H09604"
        '④行動計画の策定(人)
        strSQL += ",tb2.H05304 As tb2_H05304"
        strSQL += ",tb2.H05404 As tb2_H05404"
        strSQL += ",tb2.H05504 As tb2_H05504"
        strSQL += ",tb2.H05604 As tb2_H05604"
        strSQL += ",tb2.H05704 As tb2_H05704"
        strSQL += ",tb2.H05804 As tb2_H05804"
        strSQL += ",tb2.H05904 As tb2_H05904"
        strSQL += ",tb2.H06004 As tb2_H06004"
        '動機付け支援
        strSQL += ",tb1.H04104 As tb1_H04104"
        '⑥積極的支援特定保険指導(人)
        strSQL += ",tb2.H06304 As tb2_H06304"
        strSQL += ",tb2.H06404 As tb2_H06404"
        strSQL += ",tb2.H06504 As tb2_H06504"
        strSQL += ",tb2.H06604 As tb2_H06604"
        '⑦３年評価のアウトカム評価
        strSQL += ",tb3.H07704 As tb3_H07704"
        strSQL += ",tb3.H07804 As tb3_H07804"
        strSQL += ",tb3.H07904 As tb3_H07904"
        strSQL += ",tb3.H08004 As tb3_H08004"
        '１１①保険者の特定健診等の実施状況（個別健診）
        strSQL += ",tb3.H11304 As tb3_H11304"
        strSQL += ",tb3.H11404 As tb3_H11404"
        strSQL += ",tb3.H11504 As tb3_H11504"
        strSQL += ",tb3.H11604 As tb3_H11604"

        '①登録・削除　被保険者数
        strSQL += ",tb1.H011I As tb1_H011I"
        strSQL += ",tb1.H012I As tb1_H012I"
        strSQL += ",tb1.H013I As tb1_H013I"
        strSQL += ",tb1.H014I As tb1_H014I"
        strSQL += ",tb1.H015I As tb1_H015I"
        strSQL += ",tb1.H016I As tb1_H016I"
        strSQL += ",tb1.H017I As tb1_H017I"
        strSQL += ",tb1.H018I As tb1_H018I"
        strSQL += ",tb1.H019I As tb1_H019I"
        strSQL += ",tb1.H020I As tb1_H020I"
        strSQL += ",tb1.H022I As tb1_H022I"
        '②健診実施計画
        strSQL += ",tb2.H023I As tb2_H023I"
        strSQL += ",tb2.H024I As tb2_H024I"
        strSQL += ",tb2.H025I As tb2_H025I"
        strSQL += ",tb2.H026I As tb2_H026I"
        '③健診受診者数(人)
        strSQL += ",tb3.H037I As tb3_H037I"
        strSQL += ",tb3.H038I As tb3_H038I"
        strSQL += ",tb3.H039I As tb3_H039I"
        strSQL += ",tb3.H040I As tb3_H040I"
        strSQL += ",tb3.H093I As tb3_H093I"
        strSQL += ",tb3.H094I As tb3_H094I"
        strSQL += ",tb3.H095I As tb3_H095I"
        strSQL += ",tb3.H096I As tb3_H096I"
        '④行動計画の策定(人)
        strSQL += ",tb2.H053I As tb2_H053I"
        strSQL += ",tb2.H054I As tb2_H054I"
        strSQL += ",tb2.H055I As tb2_H055I"
        strSQL += ",tb2.H056I As tb2_H056I"
        strSQL += ",tb2.H057I As tb2_H057I"
        strSQL += ",tb2.H058I As tb2_H058I"
        strSQL += ",tb2.H059I As tb2_H059I"
        strSQL += ",tb2.H060I As tb2_H060I"
        '⑥積極的支援特定保険指導(人)
        strSQL += ",tb2.H063I As tb2_H063I"
        strSQL += ",tb2.H064I As tb2_H064I"
        strSQL += ",tb2.H065I As tb2_H065I"
        strSQL += ",tb2.H066I As tb2_H066I"
        '⑦３年評価のアウトカム評価
        strSQL += ",tb3.H077I As tb3_H077I"
        strSQL += ",tb3.H078I As tb3_H078I"
        strSQL += ",tb3.H079I As tb3_H079I"
        strSQL += ",tb3.H080I As tb3_H080I"
        '１１①保険者の特定健診等の実施状況（個別健診）
        strSQL += ",tb3.H113I As tb3_H113I"
        strSQL += ",tb3.H114I As tb3_H114I"
        strSQL += ",tb3.H115I As tb3_H115I"
        ' H116I is the last select column. Each column after the first adds its own leading comma,
        ' and the first column, tb1_年度, has none, so the list needs no trailing comma before the
        ' from clause.
        strSQL += ",tb3.H116I As tb3_H116I"

        ' tb1 is the driving table. Year, prefecture and insurer in the output all come from tb1.
        strSQL += " from 様式24HF01 As tb1 "
        ' Both joins are inner joins on year, prefecture and insurer. An insurer missing from any
        ' one of 様式24HF01, 様式24HF012 or 様式24HF013 gets no CSV row at all.
        strSQL += " inner join 様式24HF012 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined last. The filter built after this join inlines g選択 as a literal number, so
        ' the SQL reads like "(0=0 and insurer=N) or (0=1 and ...)". With 0, only the insurer
        ' given in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept. With 1, the result is each insurer whose 保険者マスタ row for
        ' that prefecture has SEL=1, and an insurer with no master row yields NULL there and is
        ' left out. Any other value makes both branches false, so no rows come back and the
        ' header-only file is removed.
        strSQL += " inner join 様式24HF013 As tb3 On tb1.年度 =  tb3.年度 And tb1.都道府県番号 =  tb3.都道府県番号 And tb1.保険者番号 =  tb3.保険者番号"

        ' The year is compared as quoted text, with single quotes doubled. Prefecture and insurer
        ' go through Val and are inlined as numbers. Val reads leading digits only, so "13" gives
        ' 13, "13x" gives 13, and "" or non-numeric text gives 0.
        strSQL += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
               & " and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
                & " and   ((" & g選択 & "=0  " _
                & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  " _
                & "or  (" & g選択 & "=1 " _
                & "and   (select SEL from 保険者マスタ " _
                & "where TCD=tb1.都道府県番号  " _
                & " and   HCD=tb1.保険者番号)=1)) "

        ' Rows come out in insurer-number order within the single year and prefecture, which is
        ' the order they are written to the file.
        strSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F1CSV出力 = False

        'CSVファイルを開く
        Dim sW As New System.IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))

        ' The writer is created before Try. If opening pPATH fails, the exception leaves the
        ' method directly: Catch does not prefix the message, Finally does not run, and OUTCNT and
        ' CHKCNT stay as they were. Because the second constructor argument is False, an existing
        ' file at pPATH is truncated rather than appended to.
        sFLG = True

        ' Everything from the header write to the normal Close runs under this Try, including the
        ' query, each Refer lookup and each WriteLine. A failure in any of them goes through the
        ' Catch and Finally below.
        Try

            'タイトル行を設定
            Dim sTITLE As String = ""
            ' Each header field is wrapped in double quotes. The tripled quote marks in the VB
            ' literal produce one quote character on each side, so this line adds "年度" to the
            ' file.
            sTITLE += """年度"""
            ' Each header field after the first starts with a comma, the same way each row field
            ' after the year is appended. Header and rows therefore have equal field counts only
            ' while both lists change together.
            sTITLE += ",""都道府県番号"""
            ' This column is filled with the three-digit insurer number, and the next column with
            ' the insurer name from 保険者マスタ.
            sTITLE += ",""市町村番号"""
            sTITLE += ",""市町村名"""
            sTITLE += ",""#010"""
            sTITLE += ",""#011"""
            sTITLE += ",""#012"""
            sTITLE += ",""#013"""
            sTITLE += ",""#014"""
            sTITLE += ",""#015"""
            sTITLE += ",""#016"""
            sTITLE += ",""#017"""
            sTITLE += ",""#018"""
            sTITLE += ",""#019"""
            sTITLE += ",""#020"""
            ' #021 appears in no group. The jump from #020 to #022 matches the select list and the
            ' row loop.
            sTITLE += ",""#022"""
            sTITLE += ",""#023"""
            sTITLE += ",""#024"""
            sTITLE += ",""#025"""
            sTITLE += ",""#026"""
            sTITLE += ",""#037"""
            sTITLE += ",""#038"""
            sTITLE += ",""#039"""
            sTITLE += ",""#040"""
            sTITLE += ",""#093"""
            sTITLE += ",""#094"""
            sTITLE += ",""#095"""
            sTITLE += ",""#096"""
            sTITLE += ",""#053"""
            sTITLE += ",""#054"""
            sTITLE += ",""#055"""
            sTITLE += ",""#056"""
            sTITLE += ",""#057"""
            sTITLE += ",""#058"""
            sTITLE += ",""#059"""
            sTITLE += ",""#060"""
            sTITLE += ",""#041"""
            sTITLE += ",""#063"""
            sTITLE += ",""#064"""
            sTITLE += ",""#065"""
            sTITLE += ",""#066"""
            sTITLE += ",""#077"""
            sTITLE += ",""#078"""
            sTITLE += ",""#079"""
            sTITLE += ",""#080"""
            sTITLE += ",""#113"""
            sTITLE += ",""#114"""
            sTITLE += ",""#115"""
            ' #116 ends the 45-column unlettered group. The next header, #010A, follows with only
            ' a comma between them.
            sTITLE += ",""#116"""

            ' The A headers follow exactly the order of the unlettered group. A new column has to
            ' be inserted at the same position in each lettered group to keep the 227 headers
            ' aligned with the 227 fields of each row.
            sTITLE += ",""#010A"""
            sTITLE += ",""#011A"""
            sTITLE += ",""#012A"""
            sTITLE += ",""#013A"""
            sTITLE += ",""#014A"""
            sTITLE += ",""#015A"""
            sTITLE += ",""#016A"""
            sTITLE += ",""#017A"""
            sTITLE += ",""#018A"""
            sTITLE += ",""#019A"""
            sTITLE += ",""#020A"""
            sTITLE += ",""#022A"""
            sTITLE += ",""#023A"""
            sTITLE += ",""#024A"""
            sTITLE += ",""#025A"""
            sTITLE += ",""#026A"""
            sTITLE += ",""#037A"""
            sTITLE += ",""#038A"""
            sTITLE += ",""#039A"""
            sTITLE += ",""#040A"""
            sTITLE += ",""#093A"""
            sTITLE += ",""#094A"""
            sTITLE += ",""#095A"""
            sTITLE += ",""#096A"""
            sTITLE += ",""#053A"""
            sTITLE += ",""#054A"""
            sTITLE += ",""#055A"""
            sTITLE += ",""#056A"""
            sTITLE += ",""#057A"""
            sTITLE += ",""#058A"""
            sTITLE += ",""#059A"""
            sTITLE += ",""#060A"""
            sTITLE += ",""#041A"""
            sTITLE += ",""#063A"""
            sTITLE += ",""#064A"""
            sTITLE += ",""#065A"""
            sTITLE += ",""#066A"""
            sTITLE += ",""#077A"""
            sTITLE += ",""#078A"""
            sTITLE += ",""#079A"""
            sTITLE += ",""#080A"""
            sTITLE += ",""#113A"""
            sTITLE += ",""#114A"""
            sTITLE += ",""#115A"""
            sTITLE += ",""#116A"""

            ' The B group again repeats the 45 numbers in the same order, this time with a B
            ' suffix.
            sTITLE += ",""#010B"""
            sTITLE += ",""#011B"""
            sTITLE += ",""#012B"""
            sTITLE += ",""#013B"""
            sTITLE += ",""#014B"""
            sTITLE += ",""#015B"""
            sTITLE += ",""#016B"""
            sTITLE += ",""#017B"""
            sTITLE += ",""#018B"""
            sTITLE += ",""#019B"""
            sTITLE += ",""#020B"""
            sTITLE += ",""#022B"""
            sTITLE += ",""#023B"""
            sTITLE += ",""#024B"""
            sTITLE += ",""#025B"""
            sTITLE += ",""#026B"""
            sTITLE += ",""#037B"""
            sTITLE += ",""#038B"""
            sTITLE += ",""#039B"""
            sTITLE += ",""#040B"""
            sTITLE += ",""#093B"""
            sTITLE += ",""#094B"""
            sTITLE += ",""#095B"""
            sTITLE += ",""#096B"""
            sTITLE += ",""#053B"""
            sTITLE += ",""#054B"""
            sTITLE += ",""#055B"""
            sTITLE += ",""#056B"""
            sTITLE += ",""#057B"""
            sTITLE += ",""#058B"""
            sTITLE += ",""#059B"""
            sTITLE += ",""#060B"""
            sTITLE += ",""#041B"""
            sTITLE += ",""#063B"""
            sTITLE += ",""#064B"""
            sTITLE += ",""#065B"""
            sTITLE += ",""#066B"""
            sTITLE += ",""#077B"""
            sTITLE += ",""#078B"""
            sTITLE += ",""#079B"""
            sTITLE += ",""#080B"""
            sTITLE += ",""#113B"""
            sTITLE += ",""#114B"""
            sTITLE += ",""#115B"""
            sTITLE += ",""#116B"""
            ' The C group begins directly after #116B with no blank line in between, but it is
            ' still a separate group of 45 headers.
            sTITLE += ",""#010C"""
            sTITLE += ",""#011C"""
            sTITLE += ",""#012C"""
            sTITLE += ",""#013C"""
            sTITLE += ",""#014C"""
            sTITLE += ",""#015C"""
            sTITLE += ",""#016C"""
            sTITLE += ",""#017C"""
            sTITLE += ",""#018C"""
            sTITLE += ",""#019C"""
            sTITLE += ",""#020C"""
            sTITLE += ",""#022C"""
            sTITLE += ",""#023C"""
            sTITLE += ",""#024C"""
            sTITLE += ",""#025C"""
            sTITLE += ",""#026C"""
            sTITLE += ",""#037C"""
            sTITLE += ",""#038C"""
            sTITLE += ",""#039C"""
            sTITLE += ",""#040C"""
            sTITLE += ",""#093C"""
            sTITLE += ",""#094C"""
            sTITLE += ",""#095C"""
            sTITLE += ",""#096C"""
            sTITLE += ",""#053C"""
            sTITLE += ",""#054C"""
            sTITLE += ",""#055C"""
            sTITLE += ",""#056C"""
            sTITLE += ",""#057C"""
            sTITLE += ",""#058C"""
            sTITLE += ",""#059C"""
            sTITLE += ",""#060C"""
            sTITLE += ",""#041C"""
            sTITLE += ",""#063C"""
            sTITLE += ",""#064C"""
            sTITLE += ",""#065C"""
            sTITLE += ",""#066C"""
            sTITLE += ",""#077C"""
            sTITLE += ",""#078C"""
            sTITLE += ",""#079C"""
            sTITLE += ",""#080C"""
            sTITLE += ",""#113C"""
            sTITLE += ",""#114C"""
            sTITLE += ",""#115C"""
            sTITLE += ",""#116C"""

            sTITLE += ",""#011I"""
            sTITLE += ",""#012I"""
            sTITLE += ",""#013I"""
            sTITLE += ",""#014I"""
            sTITLE += ",""#015I"""
            sTITLE += ",""#016I"""
            sTITLE += ",""#017I"""
            sTITLE += ",""#018I"""
            sTITLE += ",""#019I"""
            sTITLE += ",""#020I"""
            sTITLE += ",""#022I"""
            sTITLE += ",""#023I"""
            sTITLE += ",""#024I"""
            sTITLE += ",""#025I"""
            sTITLE += ",""#026I"""
            sTITLE += ",""#037I"""
            sTITLE += ",""#038I"""
            sTITLE += ",""#039I"""
            sTITLE += ",""#040I"""
            sTITLE += ",""#093I"""
            sTITLE += ",""#094I"""
            sTITLE += ",""#095I"""
            sTITLE += ",""#096I"""
            sTITLE += ",""#053I"""
            sTITLE += ",""#054I"""
            sTITLE += ",""#055I"""
            sTITLE += ",""#056I"""
            sTITLE += ",""#057I"""
            sTITLE += ",""#058I"""
            sTITLE += ",""#059I"""
            sTITLE += ",""#060I"""
            sTITLE += ",""#063I"""
            sTITLE += ",""#064I"""
            sTITLE += ",""#065I"""
            sTITLE += ",""#066I"""
            sTITLE += ",""#077I"""
            sTITLE += ",""#078I"""
            sTITLE += ",""#079I"""
            sTITLE += ",""#080I"""
            sTITLE += ",""#113I"""
            sTITLE += ",""#114I"""
            sTITLE += ",""#115I"""
            sTITLE += ",""#116I"""

            ' The header is written before the query runs, so even an empty result leaves a
            ' header-only file until the check in Finally.
            sW.WriteLine(sTITLE)

            '初期化
            OUTCNT = 0

            '３）SQLを発行する
            readerM = DBC.ExecuteSql2(strSQL)

            '４）抽出レコードがある場合は、CSVに出力する
            If readerM.HasRows = True Then
                ' HasRows guards the loop, but Read alone would also stop at once on an empty
                ' result. In both cases OUTCNT stays 0.
                While readerM.Read = True

                    '日付に変換
                    Dim DATE_tb1_年度 As Date = readerM("tb1_年度")
                    ' Each row starts from an empty string. Fields are appended strictly in header
                    ' order, separated by commas with no trailing comma.
                    strCSV = ""
                    ' Only the year and the name are wrapped in quotes. The padded prefecture and
                    ' insurer codes are written unquoted.
                    strCSV = strCSV & ControlChars.Quote & GetWareki2(readerM("tb1_年度"), "ggJJ年度") & ControlChars.Quote       '"年度"
                    ' Val returns a number that is then zero-padded. Prefecture 8 becomes "08" and
                    ' insurer 7 becomes "007". Values wider than the pattern keep all their
                    ' digits, so 1234 becomes "1234".
                    strCSV = strCSV & "," & Val(readerM("tb1_都道府県番号")).ToString("00")                                         '"都道府県"
                    ' The three-digit pattern keeps insurer numbers from 0 to 999 at a fixed width
                    ' of three characters; for example, 45 becomes "045".
                    strCSV = strCSV & "," & Val(readerM("tb1_保険者番号")).ToString("000")                                         '"保険者"
                    ' The name costs one extra Refer lookup per exported row. It uses the raw
                    ' prefecture and insurer values from the row, not the padded ones written
                    ' above.
                    strCSV = strCSV & "," & ControlChars.Quote & Refer("保険者マスタ", "HNM", "TCD=" & readerM("tb1_都道府県番号") & " AND " & "HCD" & "=" & readerM("tb1_保険者番号")) & ControlChars.Quote          '"市町村名"

                    ' H010 is the only value field that gets quotes, and only when it is neither
                    ' DBNull nor zero-length. Otherwise an empty unquoted field is written.
                    ' AndAlso keeps Length from being evaluated on DBNull. Length is resolved
                    ' late-bound, so this column has to come back as text.
                    strCSV = strCSV & "," & If((Not IsDBNull(readerM("tb1_H01001")) AndAlso readerM("tb1_H01001").Length > 0), ControlChars.Quote & Replace(CStr(readerM("tb1_H01001")), """", """""") & ControlChars.Quote, "")
                    ' From here on each value is appended with & straight from the reader, with no
                    ' quotes and no quote doubling. The text written is the value's string form,
                    ' and a DBNull value adds nothing, leaving an empty field between two commas.
                    strCSV = strCSV & "," & readerM("tb1_H01101")
                    strCSV = strCSV & "," & readerM("tb1_H01201")
                    strCSV = strCSV & "," & readerM("tb1_H01301")
                    strCSV = strCSV & "," & readerM("tb1_H01401")
                    strCSV = strCSV & "," & readerM("tb1_H01501")
                    strCSV = strCSV & "," & readerM("tb1_H01601")
                    strCSV = strCSV & "," & readerM("tb1_H01701")
                    strCSV = strCSV & "," & readerM("tb1_H01801")
                    strCSV = strCSV & "," & readerM("tb1_H01901")
                    strCSV = strCSV & "," & readerM("tb1_H02001")
                    ' H022 closes the tb1 part of the unlettered block. At this point the line
                    ' holds the 4 fixed fields plus 12 values, as the header does at #022.
                    strCSV = strCSV & "," & readerM("tb1_H02201")

                    ' These values are looked up by their tb2_ aliases. Their position in this
                    ' sequence, not their position in the select list, decides which header column
                    ' they fall under.
                    strCSV = strCSV & "," & readerM("tb2_H02301")
                    strCSV = strCSV & "," & readerM("tb2_H02401")
                    strCSV = strCSV & "," & readerM("tb2_H02501")
                    strCSV = strCSV & "," & readerM("tb2_H02601")

                    strCSV = strCSV & "," & readerM("tb3_H03701")
                    strCSV = strCSV & "," & readerM("tb3_H03801")
                    strCSV = strCSV & "," & readerM("tb3_H03901")
                    strCSV = strCSV & "," & readerM("tb3_H04001")

                    ' H093 to H096 follow H040 here as they do in the header, completing the eight
                    ' tb3 values between the plan and action-plan groups.
                    strCSV = strCSV & "," & readerM("tb3_H09301")
                    strCSV = strCSV & "," & readerM("tb3_H09401")
                    strCSV = strCSV & "," & readerM("tb3_H09501")
                    strCSV = strCSV & "," & readerM("tb3_H09601")

                    ' The eight tb2 values from H053 to H060 come next, in the same order as
                    ' "#053" to "#060" in the header.
                    strCSV = strCSV & "," & readerM("tb2_H05301")
                    strCSV = strCSV & "," & readerM("tb2_H05401")
                    strCSV = strCSV & "," & readerM("tb2_H05501")
                    strCSV = strCSV & "," & readerM("tb2_H05601")
                    strCSV = strCSV & "," & readerM("tb2_H05701")
                    strCSV = strCSV & "," & readerM("tb2_H05801")
                    strCSV = strCSV & "," & readerM("tb2_H05901")
                    strCSV = strCSV & "," & readerM("tb2_H06001")

                    ' H041 is written between H060 and H063 to match "#041" in the header.
                    strCSV = strCSV & "," & readerM("tb1_H04101")
                    ' H063 follows H041 directly. The blank-line grouping here does not mark a
                    ' block boundary.
                    strCSV = strCSV & "," & readerM("tb2_H06301")

                    ' H064 to H066 complete the group that starts with H063 above.
                    strCSV = strCSV & "," & readerM("tb2_H06401")
                    strCSV = strCSV & "," & readerM("tb2_H06501")
                    strCSV = strCSV & "," & readerM("tb2_H06601")

                    ' H077 to H080 and H113 to H116 are the last eight fields of the unlettered
                    ' block, which brings it to 45 values.
                    strCSV = strCSV & "," & readerM("tb3_H07701")
                    strCSV = strCSV & "," & readerM("tb3_H07801")
                    strCSV = strCSV & "," & readerM("tb3_H07901")
                    strCSV = strCSV & "," & readerM("tb3_H08001")
                    strCSV = strCSV & "," & readerM("tb3_H11301")
                    strCSV = strCSV & "," & readerM("tb3_H11401")
                    strCSV = strCSV & "," & readerM("tb3_H11501")
                    ' After H116 the next field is the quoted H010 of the suffix 02 block, so the
                    ' blocks follow each other on the line with no gap.
                    strCSV = strCSV & "," & readerM("tb3_H11601")

                    ' Second numbered block (suffix 02). It feeds the "#nnnA" header columns,
                    ' starting again with the quoted H010 field.
                    strCSV = strCSV & "," & If((Not IsDBNull(readerM("tb1_H01002")) AndAlso readerM("tb1_H01002").Length > 0), ControlChars.Quote & Replace(CStr(readerM("tb1_H01002")), """", """""") & ControlChars.Quote, "")
                    ' After the quoted H010, the 02 block is appended in the same order and with
                    ' the same unquoted handling as the 01 block, field for field.
                    strCSV = strCSV & "," & readerM("tb1_H01102")
                    strCSV = strCSV & "," & readerM("tb1_H01202")
                    strCSV = strCSV & "," & readerM("tb1_H01302")
                    strCSV = strCSV & "," & readerM("tb1_H01402")
                    strCSV = strCSV & "," & readerM("tb1_H01502")
                    strCSV = strCSV & "," & readerM("tb1_H01602")
                    strCSV = strCSV & "," & readerM("tb1_H01702")
                    strCSV = strCSV & "," & readerM("tb1_H01802")
                    strCSV = strCSV & "," & readerM("tb1_H01902")
                    strCSV = strCSV & "," & readerM("tb1_H02002")
                    strCSV = strCSV & "," & readerM("tb1_H02202")

                    ' The tb2 plan values of the 02 block come after the 12 tb1 values, just as in
                    ' the first block.
                    strCSV = strCSV & "," & readerM("tb2_H02302")
                    strCSV = strCSV & "," & readerM("tb2_H02402")
                    strCSV = strCSV & "," & readerM("tb2_H02502")
                    strCSV = strCSV & "," & readerM("tb2_H02602")

                    strCSV = strCSV & "," & readerM("tb3_H03702")
                    strCSV = strCSV & "," & readerM("tb3_H03802")
                    strCSV = strCSV & "," & readerM("tb3_H03902")
                    strCSV = strCSV & "," & readerM("tb3_H04002")

                    strCSV = strCSV & "," & readerM("tb3_H09302")
                    strCSV = strCSV & "," & readerM("tb3_H09402")
                    strCSV = strCSV & "," & readerM("tb3_H09502")
                    strCSV = strCSV & "," & readerM("tb3_H09602")

                    strCSV = strCSV & "," & readerM("tb2_H05302")
                    strCSV = strCSV & "," & readerM("tb2_H05402")
                    strCSV = strCSV & "," & readerM("tb2_H05502")
                    strCSV = strCSV & "," & readerM("tb2_H05602")
                    strCSV = strCSV & "," & readerM("tb2_H05702")
                    strCSV = strCSV & "," & readerM("tb2_H05802")
                    strCSV = strCSV & "," & readerM("tb2_H05902")
                    strCSV = strCSV & "," & readerM("tb2_H06002")

                    ' In the 02 block too, H041 sits between H060 and H063, matching "#041A" in
                    ' the header.
                    strCSV = strCSV & "," & readerM("tb1_H04102")
                    strCSV = strCSV & "," & readerM("tb2_H06302")

                    strCSV = strCSV & "," & readerM("tb2_H06402")
                    strCSV = strCSV & "," & readerM("tb2_H06502")
                    strCSV = strCSV & "," & readerM("tb2_H06602")

                    strCSV = strCSV & "," & readerM("tb3_H07702")
                    strCSV = strCSV & "," & readerM("tb3_H07802")
                    strCSV = strCSV & "," & readerM("tb3_H07902")
                    strCSV = strCSV & "," & readerM("tb3_H08002")
                    ' H113 to H116 of suffix 02 end the second block at 4 + 2 × 45 = 94 fields on
                    ' the line so far.
                    strCSV = strCSV & "," & readerM("tb3_H11302")
                    strCSV = strCSV & "," & readerM("tb3_H11402")
                    strCSV = strCSV & "," & readerM("tb3_H11502")
                    strCSV = strCSV & "," & readerM("tb3_H11602")

                    ' Third numbered block (suffix 03). It feeds the "#nnnB" header columns.
                    strCSV = strCSV & "," & If((Not IsDBNull(readerM("tb1_H01003")) AndAlso readerM("tb1_H01003").Length > 0), ControlChars.Quote & Replace(CStr(readerM("tb1_H01003")), """", """""") & ControlChars.Quote, "")
                    ' After the quoted H010, the 03 block follows the same order, with every other
                    ' value unquoted.
                    strCSV = strCSV & "," & readerM("tb1_H01103")
                    strCSV = strCSV & "," & readerM("tb1_H01203")
                    strCSV = strCSV & "," & readerM("tb1_H01303")
                    strCSV = strCSV & "," & readerM("tb1_H01403")
                    strCSV = strCSV & "," & readerM("tb1_H01503")
                    strCSV = strCSV & "," & readerM("tb1_H01603")
                    strCSV = strCSV & "," & readerM("tb1_H01703")
                    strCSV = strCSV & "," & readerM("tb1_H01803")
                    strCSV = strCSV & "," & readerM("tb1_H01903")
                    strCSV = strCSV & "," & readerM("tb1_H02003")
                    strCSV = strCSV & "," & readerM("tb1_H02203")

                    strCSV = strCSV & "," & readerM("tb2_H02303")
                    strCSV = strCSV & "," & readerM("tb2_H02403")
                    strCSV = strCSV & "," & readerM("tb2_H02503")
                    strCSV = strCSV & "," & readerM("tb2_H02603")

                    strCSV = strCSV & "," & readerM("tb3_H03703")
                    strCSV = strCSV & "," & readerM("tb3_H03803")
                    strCSV = strCSV & "," & readerM("tb3_H03903")
                    strCSV = strCSV & "," & readerM("tb3_H04003")

                    strCSV = strCSV & "," & readerM("tb3_H09303")
                    strCSV = strCSV & "," & readerM("tb3_H09403")
                    strCSV = strCSV & "," & readerM("tb3_H09503")
                    strCSV = strCSV & "," & readerM("tb3_H09603")

                    strCSV = strCSV & "," & readerM("tb2_H05303")
                    strCSV = strCSV & "," & readerM("tb2_H05403")
                    strCSV = strCSV & "," & readerM("tb2_H05503")
                    strCSV = strCSV & "," & readerM("tb2_H05603")
                    strCSV = strCSV & "," & readerM("tb2_H05703")
                    strCSV = strCSV & "," & readerM("tb2_H05803")
                    strCSV = strCSV & "," & readerM("tb2_H05903")
                    strCSV = strCSV & "," & readerM("tb2_H06003")

                    ' The tb1 H041 value again sits between the tb2 H060 and H063 values, matching
                    ' "#041B".
                    strCSV = strCSV & "," & readerM("tb1_H04103")
                    strCSV = strCSV & "," & readerM("tb2_H06303")

                    strCSV = strCSV & "," & readerM("tb2_H06403")
                    strCSV = strCSV & "," & readerM("tb2_H06503")
                    strCSV = strCSV & "," & readerM("tb2_H06603")

                    strCSV = strCSV & "," & readerM("tb3_H07703")
                    strCSV = strCSV & "," & readerM("tb3_H07803")
                    strCSV = strCSV & "," & readerM("tb3_H07903")
                    strCSV = strCSV & "," & readerM("tb3_H08003")
                    strCSV = strCSV & "," & readerM("tb3_H11303")
                    strCSV = strCSV & "," & readerM("tb3_H11403")
                    strCSV = strCSV & "," & readerM("tb3_H11503")
                    strCSV = strCSV & "," & readerM("tb3_H11603")

                    ' Fourth numbered block (suffix 04). It feeds the "#nnnC" header columns.
                    strCSV = strCSV & "," & If((Not IsDBNull(readerM("tb1_H01004")) AndAlso readerM("tb1_H01004").Length > 0), ControlChars.Quote & Replace(CStr(readerM("tb1_H01004")), """", """""") & ControlChars.Quote, "")
                    ' After the quoted H010 of suffix 04, the fourth block has the same layout as
                    ' the other three.
                    strCSV = strCSV & "," & readerM("tb1_H01104")
                    strCSV = strCSV & "," & readerM("tb1_H01204")
                    strCSV = strCSV & "," & readerM("tb1_H01304")
                    strCSV = strCSV & "," & readerM("tb1_H01404")
                    strCSV = strCSV & "," & readerM("tb1_H01504")
                    strCSV = strCSV & "," & readerM("tb1_H01604")
                    strCSV = strCSV & "," & readerM("tb1_H01704")
                    strCSV = strCSV & "," & readerM("tb1_H01804")
                    strCSV = strCSV & "," & readerM("tb1_H01904")
                    strCSV = strCSV & "," & readerM("tb1_H02004")
                    strCSV = strCSV & "," & readerM("tb1_H02204")

                    strCSV = strCSV & "," & readerM("tb2_H02304")
                    strCSV = strCSV & "," & readerM("tb2_H02404")
                    strCSV = strCSV & "," & readerM("tb2_H02504")
                    strCSV = strCSV & "," & readerM("tb2_H02604")

                    strCSV = strCSV & "," & readerM("tb3_H03704")
                    strCSV = strCSV & "," & readerM("tb3_H03804")
                    strCSV = strCSV & "," & readerM("tb3_H03904")
                    strCSV = strCSV & "," & readerM("tb3_H04004")

                    strCSV = strCSV & "," & readerM("tb3_H09304")
                    strCSV = strCSV & "," & readerM("tb3_H09404")
                    strCSV = strCSV & "," & readerM("tb3_H09504")
                    strCSV = strCSV & "," & readerM("tb3_H09604")

                    strCSV = strCSV & "," & readerM("tb2_H05304")
                    strCSV = strCSV & "," & readerM("tb2_H05404")
                    strCSV = strCSV & "," & readerM("tb2_H05504")
                    strCSV = strCSV & "," & readerM("tb2_H05604")
                    strCSV = strCSV & "," & readerM("tb2_H05704")
                    strCSV = strCSV & "," & readerM("tb2_H05804")
                    strCSV = strCSV & "," & readerM("tb2_H05904")
                    strCSV = strCSV & "," & readerM("tb2_H06004")

                    ' H041 of suffix 04 fills the position of "#041C", between "#060C" and
                    ' "#063C".
                    strCSV = strCSV & "," & readerM("tb1_H04104")
                    strCSV = strCSV & "," & readerM("tb2_H06304")

                    strCSV = strCSV & "," & readerM("tb2_H06404")
                    strCSV = strCSV & "," & readerM("tb2_H06504")
                    strCSV = strCSV & "," & readerM("tb2_H06604")

                    strCSV = strCSV & "," & readerM("tb3_H07704")
                    strCSV = strCSV & "," & readerM("tb3_H07804")
                    strCSV = strCSV & "," & readerM("tb3_H07904")
                    strCSV = strCSV & "," & readerM("tb3_H08004")
                    strCSV = strCSV & "," & readerM("tb3_H11304")
                    strCSV = strCSV & "," & readerM("tb3_H11404")
                    strCSV = strCSV & "," & readerM("tb3_H11504")
                    ' H116 of suffix 04 is field 184 of the row: the 4 fixed fields plus 4 × 45
                    ' block values.
                    strCSV = strCSV & "," & readerM("tb3_H11604")

                    strCSV = strCSV & "," & readerM("tb1_H011I")
                    strCSV = strCSV & "," & readerM("tb1_H012I")
                    strCSV = strCSV & "," & readerM("tb1_H013I")
                    strCSV = strCSV & "," & readerM("tb1_H014I")
                    strCSV = strCSV & "," & readerM("tb1_H015I")
                    strCSV = strCSV & "," & readerM("tb1_H016I")
                    strCSV = strCSV & "," & readerM("tb1_H017I")
                    strCSV = strCSV & "," & readerM("tb1_H018I")
                    strCSV = strCSV & "," & readerM("tb1_H019I")
                    strCSV = strCSV & "," & readerM("tb1_H020I")
                    strCSV = strCSV & "," & readerM("tb1_H022I")
                    ' The table prefix changes here without a blank line, from tb1 to tb2, and
                    ' again from tb2 to tb3 at H037I. Each alias prefix has to match the table the
                    ' select list took that column from.
                    strCSV = strCSV & "," & readerM("tb2_H023I")
                    strCSV = strCSV & "," & readerM("tb2_H024I")
                    strCSV = strCSV & "," & readerM("tb2_H025I")
                    strCSV = strCSV & "," & readerM("tb2_H026I")
                    strCSV = strCSV & "," & readerM("tb3_H037I")
                    strCSV = strCSV & "," & readerM("tb3_H038I")
                    strCSV = strCSV & "," & readerM("tb3_H039I")
                    strCSV = strCSV & "," & readerM("tb3_H040I")
                    strCSV = strCSV & "," & readerM("tb3_H093I")
                    strCSV = strCSV & "," & readerM("tb3_H094I")
                    strCSV = strCSV & "," & readerM("tb3_H095I")
                    strCSV = strCSV & "," & readerM("tb3_H096I")
                    ' The tb2 action-plan values H053I to H060I follow the eight tb3 values, in
                    ' the same relative order as in the numbered blocks.
                    strCSV = strCSV & "," & readerM("tb2_H053I")
                    strCSV = strCSV & "," & readerM("tb2_H054I")
                    strCSV = strCSV & "," & readerM("tb2_H055I")
                    strCSV = strCSV & "," & readerM("tb2_H056I")
                    strCSV = strCSV & "," & readerM("tb2_H057I")
                    strCSV = strCSV & "," & readerM("tb2_H058I")
                    strCSV = strCSV & "," & readerM("tb2_H059I")
                    strCSV = strCSV & "," & readerM("tb2_H060I")

                    strCSV = strCSV & "," & readerM("tb2_H063I")
                    strCSV = strCSV & "," & readerM("tb2_H064I")
                    strCSV = strCSV & "," & readerM("tb2_H065I")
                    strCSV = strCSV & "," & readerM("tb2_H066I")
                    strCSV = strCSV & "," & readerM("tb3_H077I")
                    strCSV = strCSV & "," & readerM("tb3_H078I")
                    strCSV = strCSV & "," & readerM("tb3_H079I")
                    strCSV = strCSV & "," & readerM("tb3_H080I")
                    strCSV = strCSV & "," & readerM("tb3_H113I")
                    strCSV = strCSV & "," & readerM("tb3_H114I")
                    strCSV = strCSV & "," & readerM("tb3_H115I")
                    ' H116I is the 227th and last field, matching the last header. No trailing
                    ' comma follows it.
                    strCSV = strCSV & "," & readerM("tb3_H116I")


                    '５）ファイルに出力する
                    sW.WriteLine(CNM_CUT(strCSV))

                    '出力件数をアップする
                    OUTCNT = OUTCNT + 1
                End While

            End If

            'ファイルを閉じる
            sW.Close()

            ' Set only after a successful Close. If an exception occurs earlier, the flag stays
            ' True and Finally does the close.
            sFLG = False

        Catch ex As Exception
            ' The error is rethrown with the method name prefixed and the original kept as the
            ' inner exception. OUTCNT is set to 0 and Finally still runs, so the file is closed and
            ' deleted before the caller sees the error.
            OUTCNT = 0
            ' The new message is the method name, a space, and then the original message. For
            ' example, a failure with the message X surfaces as "基24F1CSV出力 X". The caller can
            ' still reach the original exception through InnerException.
            Throw New Exception("基24F1CSV出力 " & ex.Message, ex)
        Finally
            ' The writer has to be closed before the delete below. StreamWriter keeps the file
            ' open, and an open handle stops File.Delete from removing it.
            If sFLG = True Then
                'ファイルを閉じる
                sW.Close()
            End If

            ' A run that found no rows has written only the header, so the file is removed and
            ' CHKCNT is unchanged. When rows were written, OUTCNT is added to CHKCNT. A run that
            ' failed partway has OUTCNT set to 0 in Catch, so its partial file is removed too.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                ' When OUTCNT is 0 but the file does not exist, the Else branch runs and adds 0,
                ' so CHKCNT is unchanged. If Delete itself throws, that exception leaves the
                ' method in place of any exception coming from Catch.
                System.IO.File.Delete(pPATH)
            Else
                'CSV件数のアップ
                CHKCNT = CHKCNT + OUTCNT
            End If

            'リソースを解放する
            If readerM IsNot Nothing Then
                ' readerM is still Nothing when the header write or ExecuteSql2 failed before the
                ' assignment. The check avoids calling Dispose on Nothing in that case, and the
                ' reader is released whether the run succeeded or not.
                readerM.Dispose()
            End If
        End Try

        基24F1CSV出力 = True

    End Function

End Class
