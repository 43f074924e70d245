' Exports one prefecture's yearly figures for each selected insurer as comma-separated lines in a
' Shift_JIS text file at pPATH. 基FD024F4国 builds one query that joins three per-insurer tables
' with the 県集計保険者 selection table. It then reads the result row by row, swaps in the insurer's
' older number from 保険者マスタ when one is recorded, and formats 197 fields per line before passing
' the line through CNM_CUT and writing it. It uses the class counters OUTCNT and CHKCNT: OUTCNT is
' reset and counted for each call, and CHKCNT adds up OUTCNT whenever the file is kept. A call
' that writes no lines removes the file it created.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math

Partial Public Class FPDCLASSck


    '様式24第五表（１）（電子データ）　システム上作成するため作成のみ

    Public Function 基FD024F4国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Starts as Nothing so that Finally can tell whether the query ever returned a reader
        ' before it disposes one.
        Dim MyReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        ' Holds the OLDHCD looked up for the current row and is overwritten on every row.
        Dim pOLDHCD As String
        ' Reused as the buffer for one output line and cleared at the start of each row.
        Dim strBuff As String = ""

        '各フォルダにファイルが複数生成される仕様は無い？一応複数データ作成可に
        'というか文字列を連結するのがFD_24FD_1のクラスだけ
        Dim myWriter As StreamWriter = Nothing    'Create File Instance
        ' True while the writer is open and has not yet been closed on the normal path.
        Dim bErr As Boolean = False         'Object Error Flag

        ' The select list is built piece by piece and every column gets a tb1_/tb2_/tb3_ alias.
        ' The loop below reads values only by those alias names, so the order of columns here does
        ' not set the order of fields in the output line.
        SQLstr = "select "
        ' Field 1 of each line is taken from the pﾈﾝﾄﾞ parameter, not from this column.
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        ' Field 2 reads this column rather than the pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ parameter, although the where
        ' clause makes the two equal in value.
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        ' Used twice per row: as the key for the OLDHCD lookup and as the fallback value for field
        ' 3.
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"
        ' Columns ending in 01 feed the first output block (fields 4-42). The 02, 03 and 04 sets
        ' below repeat the same 39 columns for the second, third and fourth blocks: 14 from tb1, 3
        ' from tb2, 3 from tb3, 16 from tb2 and 3 from tb3.
        SQLstr = SQLstr & ",tb1.H01001 As tb1_H01001"
        SQLstr = SQLstr & ",tb1.H09101 As tb1_H09101"
        SQLstr = SQLstr & ",tb1.H21101 As tb1_H21101"
        SQLstr = SQLstr & ",tb1.H09201 As tb1_H09201"
        SQLstr = SQLstr & ",tb1.H09301 As tb1_H09301"
        SQLstr = SQLstr & ",tb1.H09401 As tb1_H09401"
        SQLstr = SQLstr & ",tb1.H21201 As tb1_H21201"
        SQLstr = SQLstr & ",tb1.H09501 As tb1_H09501"
        SQLstr = SQLstr & ",tb1.H09601 As tb1_H09601"
        SQLstr = SQLstr & ",tb1.H09701 As tb1_H09701"
        SQLstr = SQLstr & ",tb1.H21301 As tb1_H21301"
        SQLstr = SQLstr & ",tb1.H09801 As tb1_H09801"
        SQLstr = SQLstr & ",tb1.H09901 As tb1_H09901"
        SQLstr = SQLstr & ",tb1.H10001 As tb1_H10001"
        ' tb2 and tb3 columns are interleaved here in the same pattern the output line uses, which
        ' makes it easier to check the select list against the field list.
        SQLstr = SQLstr & ",tb2.H11201 As tb2_H11201"
        SQLstr = SQLstr & ",tb2.H11501 As tb2_H11501"
        SQLstr = SQLstr & ",tb2.H11801 As tb2_H11801"
        SQLstr = SQLstr & ",tb3.H17201 As tb3_H17201"
        SQLstr = SQLstr & ",tb3.H17501 As tb3_H17501"
        SQLstr = SQLstr & ",tb3.H17801 As tb3_H17801"
        SQLstr = SQLstr & ",tb2.H13101 As tb2_H13101"
        SQLstr = SQLstr & ",tb2.H22101 As tb2_H22101"
        SQLstr = SQLstr & ",tb2.H13201 As tb2_H13201"
        SQLstr = SQLstr & ",tb2.H13301 As tb2_H13301"
        SQLstr = SQLstr & ",tb2.H13401 As tb2_H13401"
        SQLstr = SQLstr & ",tb2.H22201 As tb2_H22201"
        SQLstr = SQLstr & ",tb2.H13501 As tb2_H13501"
        SQLstr = SQLstr & ",tb2.H13601 As tb2_H13601"
        SQLstr = SQLstr & ",tb2.H13701 As tb2_H13701"
        SQLstr = SQLstr & ",tb2.H22301 As tb2_H22301"
        SQLstr = SQLstr & ",tb2.H13801 As tb2_H13801"
        SQLstr = SQLstr & ",tb2.H13901 As tb2_H13901"
        SQLstr = SQLstr & ",tb2.H14001 As tb2_H14001"
        SQLstr = SQLstr & ",tb2.H15201 As tb2_H15201"
        SQLstr = SQLstr & ",tb2.H15501 As tb2_H15501"
        SQLstr = SQLstr & ",tb2.H15801 As tb2_H15801"
        SQLstr = SQLstr & ",tb3.H19201 As tb3_H19201"
        SQLstr = SQLstr & ",tb3.H19501 As tb3_H19501"
        SQLstr = SQLstr & ",tb3.H19801 As tb3_H19801"
        ' Second set, read by the 02 aliases for fields 43-81.
        SQLstr = SQLstr & ",tb1.H01002 As tb1_H01002"
        SQLstr = SQLstr & ",tb1.H09102 As tb1_H09102"
        SQLstr = SQLstr & ",tb1.H21102 As tb1_H21102"
        SQLstr = SQLstr & ",tb1.H09202 As tb1_H09202"
        SQLstr = SQLstr & ",tb1.H09302 As tb1_H09302"
        SQLstr = SQLstr & ",tb1.H09402 As tb1_H09402"
        SQLstr = SQLstr & ",tb1.H21202 As tb1_H21202"
        SQLstr = SQLstr & ",tb1.H09502 As tb1_H09502"
        SQLstr = SQLstr & ",tb1.H09602 As tb1_H09602"
        SQLstr = SQLstr & ",tb1.H09702 As tb1_H09702"
        SQLstr = SQLstr & ",tb1.H21302 As tb1_H21302"
        SQLstr = SQLstr & ",tb1.H09802 As tb1_H09802"
        SQLstr = SQLstr & ",tb1.H09902 As tb1_H09902"
        SQLstr = SQLstr & ",tb1.H10002 As tb1_H10002"
        SQLstr = SQLstr & ",tb2.H11202 As tb2_H11202"
        SQLstr = SQLstr & ",tb2.H11502 As tb2_H11502"
        SQLstr = SQLstr & ",tb2.H11802 As tb2_H11802"
        SQLstr = SQLstr & ",tb3.H17202 As tb3_H17202"
        SQLstr = SQLstr & ",tb3.H17502 As tb3_H17502"
        SQLstr = SQLstr & ",tb3.H17802 As tb3_H17802"
        SQLstr = SQLstr & ",tb2.H13102 As tb2_H13102"
        SQLstr = SQLstr & ",tb2.H22102 As tb2_H22102"
        SQLstr = SQLstr & ",tb2.H13202 As tb2_H13202"
        SQLstr = SQLstr & ",tb2.H13302 As tb2_H13302"
        SQLstr = SQLstr & ",tb2.H13402 As tb2_H13402"
        SQLstr = SQLstr & ",tb2.H22202 As tb2_H22202"
        SQLstr = SQLstr & ",tb2.H13502 As tb2_H13502"
        SQLstr = SQLstr & ",tb2.H13602 As tb2_H13602"
        SQLstr = SQLstr & ",tb2.H13702 As tb2_H13702"
        SQLstr = SQLstr & ",tb2.H22302 As tb2_H22302"
        SQLstr = SQLstr & ",tb2.H13802 As tb2_H13802"
        SQLstr = SQLstr & ",tb2.H13902 As tb2_H13902"
        SQLstr = SQLstr & ",tb2.H14002 As tb2_H14002"
        SQLstr = SQLstr & ",tb2.H15202 As tb2_H15202"
        SQLstr = SQLstr & ",tb2.H15502 As tb2_H15502"
        SQLstr = SQLstr & ",tb2.H15802 As tb2_H15802"
        SQLstr = SQLstr & ",tb3.H19202 As tb3_H19202"
        SQLstr = SQLstr & ",tb3.H19502 As tb3_H19502"
        SQLstr = SQLstr & ",tb3.H19802 As tb3_H19802"
        ' Third set, read by the 03 aliases for fields 82-120.
        SQLstr = SQLstr & ",tb1.H01003 As tb1_H01003"
        SQLstr = SQLstr & ",tb1.H09103 As tb1_H09103"
        SQLstr = SQLstr & ",tb1.H21103 As tb1_H21103"
        SQLstr = SQLstr & ",tb1.H09203 As tb1_H09203"
        SQLstr = SQLstr & ",tb1.H09303 As tb1_H09303"
        SQLstr = SQLstr & ",tb1.H09403 As tb1_H09403"
        SQLstr = SQLstr & ",tb1.H21203 As tb1_H21203"
        SQLstr = SQLstr & ",tb1.H09503 As tb1_H09503"
        SQLstr = SQLstr & ",tb1.H09603 As tb1_H09603"
        SQLstr = SQLstr & ",tb1.H09703 As tb1_H09703"
        SQLstr = SQLstr & ",tb1.H21303 As tb1_H21303"
        SQLstr = SQLstr & ",tb1.H09803 As tb1_H09803"
        SQLstr = SQLstr & ",tb1.H09903 As tb1_H09903"
        SQLstr = SQLstr & ",tb1.H10003 As tb1_H10003"
        SQLstr = SQLstr & ",tb2.H11203 As tb2_H11203"
        SQLstr = SQLstr & ",tb2.H11503 As tb2_H11503"
        SQLstr = SQLstr & ",tb2.H11803 As tb2_H11803"
        SQLstr = SQLstr & ",tb3.H17203 As tb3_H17203"
        SQLstr = SQLstr & ",tb3.H17503 As tb3_H17503"
        SQLstr = SQLstr & ",tb3.H17803 As tb3_H17803"
        SQLstr = SQLstr & ",tb2.H13103 As tb2_H13103"
        SQLstr = SQLstr & ",tb2.H22103 As tb2_H22103"
        SQLstr = SQLstr & ",tb2.H13203 As tb2_H13203"
        SQLstr = SQLstr & ",tb2.H13303 As tb2_H13303"
        SQLstr = SQLstr & ",tb2.H13403 As tb2_H13403"
        SQLstr = SQLstr & ",tb2.H22203 As tb2_H22203"
        SQLstr = SQLstr & ",tb2.H13503 As tb2_H13503"
        SQLstr = SQLstr & ",tb2.H13603 As tb2_H13603"
        SQLstr = SQLstr & ",tb2.H13703 As tb2_H13703"
        SQLstr = SQLstr & ",tb2.H22303 As tb2_H22303"
        SQLstr = SQLstr & ",tb2.H13803 As tb2_H13803"
        SQLstr = SQLstr & ",tb2.H13903 As tb2_H13903"
        SQLstr = SQLstr & ",tb2.H14003 As tb2_H14003"
        SQLstr = SQLstr & ",tb2.H15203 As tb2_H15203"
        SQLstr = SQLstr & ",tb2.H15503 As tb2_H15503"
        SQLstr = SQLstr & ",tb2.H15803 As tb2_H15803"
        SQLstr = SQLstr & ",tb3.H19203 As tb3_H19203"
        SQLstr = SQLstr & ",tb3.H19503 As tb3_H19503"
        SQLstr = SQLstr & ",tb3.H19803 As tb3_H19803"
        ' Fourth set, read by the 04 aliases for fields 121-159.
        SQLstr = SQLstr & ",tb1.H01004 As tb1_H01004"
        SQLstr = SQLstr & ",tb1.H09104 As tb1_H09104"
        SQLstr = SQLstr & ",tb1.H21104 As tb1_H21104"
        SQLstr = SQLstr & ",tb1.H09204 As tb1_H09204"
        SQLstr = SQLstr & ",tb1.H09304 As tb1_H09304"
        SQLstr = SQLstr & ",tb1.H09404 As tb1_H09404"
        SQLstr = SQLstr & ",tb1.H21204 As tb1_H21204"
        SQLstr = SQLstr & ",tb1.H09504 As tb1_H09504"
        SQLstr = SQLstr & ",tb1.H09604 As tb1_H09604"
        SQLstr = SQLstr & ",tb1.H09704 As tb1_H09704"
        SQLstr = SQLstr & ",tb1.H21304 As tb1_H21304"
        SQLstr = SQLstr & ",tb1.H09804 As tb1_H09804"
        SQLstr = SQLstr & ",tb1.H09904 As tb1_H09904"
        SQLstr = SQLstr & ",tb1.H10004 As tb1_H10004"
        SQLstr = SQLstr & ",tb2.H11204 As tb2_H11204"
        SQLstr = SQLstr & ",tb2.H11504 As tb2_H11504"
        SQLstr = SQLstr & ",tb2.H11804 As tb2_H11804"
        SQLstr = SQLstr & ",tb3.H17204 As tb3_H17204"
        SQLstr = SQLstr & ",tb3.H17504 As tb3_H17504"
        SQLstr = SQLstr & ",tb3.H17804 As tb3_H17804"
        SQLstr = SQLstr & ",tb2.H13104 As tb2_H13104"
        SQLstr = SQLstr & ",tb2.H22104 As tb2_H22104"
        SQLstr = SQLstr & ",tb2.H13204 As tb2_H13204"
        SQLstr = SQLstr & ",tb2.H13304 As tb2_H13304"
        SQLstr = SQLstr & ",tb2.H13404 As tb2_H13404"
        SQLstr = SQLstr & ",tb2.H22204 As tb2_H22204"
        SQLstr = SQLstr & ",tb2.H13504 As tb2_H13504"
        SQLstr = SQLstr & ",tb2.H13604 As tb2_H13604"
        SQLstr = SQLstr & ",tb2.H13704 As tb2_H13704"
        SQLstr = SQLstr & ",tb2.H22304 As tb2_H22304"
        SQLstr = SQLstr & ",tb2.H13804 As tb2_H13804"
        SQLstr = SQLstr & ",tb2.H13904 As tb2_H13904"
        SQLstr = SQLstr & ",tb2.H14004 As tb2_H14004"
        SQLstr = SQLstr & ",tb2.H15204 As tb2_H15204"
        SQLstr = SQLstr & ",tb2.H15504 As tb2_H15504"
        SQLstr = SQLstr & ",tb2.H15804 As tb2_H15804"
        SQLstr = SQLstr & ",tb3.H19204 As tb3_H19204"
        SQLstr = SQLstr & ",tb3.H19504 As tb3_H19504"
        SQLstr = SQLstr & ",tb3.H19804 As tb3_H19804"
        ' The I-suffixed set has no name column, so it contributes 38 fields (160-197) instead of
        ' 39.
        SQLstr = SQLstr & ",tb1.H091I As tb1_H091I"
        SQLstr = SQLstr & ",tb1.H211I As tb1_H211I"
        SQLstr = SQLstr & ",tb1.H092I As tb1_H092I"
        SQLstr = SQLstr & ",tb1.H093I As tb1_H093I"
        SQLstr = SQLstr & ",tb1.H094I As tb1_H094I"
        SQLstr = SQLstr & ",tb1.H212I As tb1_H212I"
        SQLstr = SQLstr & ",tb1.H095I As tb1_H095I"
        SQLstr = SQLstr & ",tb1.H096I As tb1_H096I"
        SQLstr = SQLstr & ",tb1.H097I As tb1_H097I"
        SQLstr = SQLstr & ",tb1.H213I As tb1_H213I"
        SQLstr = SQLstr & ",tb1.H098I As tb1_H098I"
        SQLstr = SQLstr & ",tb1.H099I As tb1_H099I"
        SQLstr = SQLstr & ",tb1.H100I As tb1_H100I"
        SQLstr = SQLstr & ",tb2.H112I As tb2_H112I"
        SQLstr = SQLstr & ",tb2.H115I As tb2_H115I"
        SQLstr = SQLstr & ",tb2.H118I As tb2_H118I"
        SQLstr = SQLstr & ",tb3.H172I As tb3_H172I"
        SQLstr = SQLstr & ",tb3.H175I As tb3_H175I"
        SQLstr = SQLstr & ",tb3.H178I As tb3_H178I"
        SQLstr = SQLstr & ",tb2.H131I As tb2_H131I"
        SQLstr = SQLstr & ",tb2.H221I As tb2_H221I"
        SQLstr = SQLstr & ",tb2.H132I As tb2_H132I"
        SQLstr = SQLstr & ",tb2.H133I As tb2_H133I"
        SQLstr = SQLstr & ",tb2.H134I As tb2_H134I"
        SQLstr = SQLstr & ",tb2.H222I As tb2_H222I"
        SQLstr = SQLstr & ",tb2.H135I As tb2_H135I"
        SQLstr = SQLstr & ",tb2.H136I As tb2_H136I"
        SQLstr = SQLstr & ",tb2.H137I As tb2_H137I"
        SQLstr = SQLstr & ",tb2.H223I As tb2_H223I"
        SQLstr = SQLstr & ",tb2.H138I As tb2_H138I"
        SQLstr = SQLstr & ",tb2.H139I As tb2_H139I"
        SQLstr = SQLstr & ",tb2.H140I As tb2_H140I"
        SQLstr = SQLstr & ",tb2.H152I As tb2_H152I"
        SQLstr = SQLstr & ",tb2.H155I As tb2_H155I"
        SQLstr = SQLstr & ",tb2.H158I As tb2_H158I"
        SQLstr = SQLstr & ",tb3.H192I As tb3_H192I"
        SQLstr = SQLstr & ",tb3.H195I As tb3_H195I"
        SQLstr = SQLstr & ",tb3.H198I As tb3_H198I"
        ' 様式24HF04 is the driving table. Its 年度, 都道府県番号 and 保険者番号 are the keys for every join and
        ' for the filter.
        SQLstr = SQLstr & " from 様式24HF04 As tb1 "
        ' These are inner joins, so an insurer appears only when it has a matching row in
        ' 様式24HF04, 様式24HF042 and 様式24HF043 for the same year, prefecture and insurer. If the row
        ' is missing from any of the three, the insurer is left out of the file rather than
        ' written with zeros.
        SQLstr = SQLstr & " inner join 様式24HF042 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQLstr = SQLstr & " inner join 様式24HF043 As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' The selection table is matched on year and insurer number only, not on prefecture. If it
        ' holds several rows for one NENDO/HCD pair that pass the filter, that insurer's line is
        ' written once for each such row.
        SQLstr = SQLstr & " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' The year goes in as a quoted literal with single quotes doubled, so a quote inside pﾈﾝﾄﾞ
        ' stays inside the literal. The prefecture goes in unquoted through Val: "13" becomes 13,
        ' and text with no leading digits becomes 0. The condition 保険者番号<>0 keeps insurer number 0
        ' out of the export.
        SQLstr = SQLstr & "  where  tb4.DIV='K'   and   tb4.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' This sort fixes the line order. Within one call the year and prefecture are constant, so
        ' lines come out in ascending current insurer number, even when field 3 later shows an
        ' OLDHCD.
        SQLstr = SQLstr & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024F4国 = False

        ' ShiftJISでファイル作成
        Dim enc = System.Text.Encoding.GetEncoding(932)
        ' Passing False overwrites any existing file at pPATH instead of appending. The writer is
        ' opened before the Try, so a bad path or a locked file throws straight to the caller.
        ' That exception gets no method-name prefix from Catch and none of the cleanup in Finally.
        myWriter = New StreamWriter(pPATH, False, enc)
        ' Set only after the constructor succeeds. It stays True until the normal Close, which
        ' tells Finally whether it still has to close the writer after a failure.
        bErr = True

        ' Everything from here on has Finally cleanup: closing the writer on failure, deleting the
        ' file if nothing was written, and disposing the reader.
        Try
            ' OUTCNT is a class-level counter that Finally also reads. Resetting it here makes the
            ' delete-if-empty test apply to this call only.
            OUTCNT = 0

            ' The loop reads row values from this reader by alias name. Finally disposes it
            ' whether or not the loop completes.
            MyReader = DBC.ExecuteSql2(SQLstr)
            ' With no rows the loop is skipped and the writer closes an empty file. Finally then
            ' deletes that file because OUTCNT is still 0.
            If MyReader.HasRows = True Then

                'データ読み込み
                While MyReader.Read()

                    '保険者マスタ.OLDHCDを読み込む
                    Dim pADATE As Date = pﾈﾝﾄﾞ
                    ' One lookup against 保険者マスタ for each row. The current insurer number is
                    ' concatenated into the HCD condition as the reader returns it, without
                    ' quotes.
                    pOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & MyReader("tb1_保険者番号"))

                    ' A stored OLDHCD of "0" counts as no old number, the same as an empty result.
                    If pOLDHCD = "0" Then
                        pOLDHCD = ""
                    End If
                    ' When an old number exists it replaces the current one in field 3; otherwise
                    ' the row's 保険者番号 is used. For example, current number 123 with OLDHCD 45
                    ' writes 045, while current number 123 with OLDHCD "0" writes 123.
                    Dim pHCD As String = If(pOLDHCD <> "", pOLDHCD, MyReader("tb1_保険者番号")) '保険者番号が変わっていたら入れ換える

                    ' Clearing the buffer here means each line holds exactly one row's 197 fields
                    ' and nothing from the previous row.
                    strBuff = ""
                    ' pADATE is pﾈﾝﾄﾞ converted implicitly to Date, so pﾈﾝﾄﾞ must both convert to
                    ' a date and match the 年度 text used in the query. "yy" gives two digits, Val
                    ' turns them into a number and "00" pads them back. A date in 2005 therefore
                    ' goes "05" → 5 → "05".
                    strBuff &= Val(pADATE.ToString("yy")).ToString("00")                         '1.　審査支払年月（年度）（西暦年度の下2桁）

                    ' The prefecture number is padded to at least two digits, so 1 becomes 01. A
                    ' value above 99 prints in full.
                    strBuff &= "," & Val(MyReader("tb1_都道府県番号")).ToString("00")            '2.　都道府県番号
                    ' Padded to at least three digits, so 7 becomes 007. A longer number such as
                    ' 1234 is written whole rather than cut, so this field does not have a fixed
                    ' width.
                    strBuff &= "," & Val(pHCD).ToString("000")           '3.　保険者番号（枝番除く）

                    ' Each of the four blocks starts with its name column. A non-empty value is
                    ' written inside double quotes exactly as stored; an empty value leaves
                    ' nothing between the commas. This field and the next 38 form block 1, fields
                    ' 4-42.
                    strBuff &= "," & If(MyReader("tb1_H01001") <> "", """" & MyReader("tb1_H01001") & """", "")  '4.　（国）保険者名
                    ' Every numeric column goes through Val. For text, Val keeps only the leading
                    ' numeric part and gives 0 when there is none, so a blank value is written as
                    ' 0 rather than left empty, and text such as "1,200" would stop at the comma
                    ' and give 1. The Double result is written in its default string form, such as
                    ' 1500 or 12.5.
                    strBuff &= "," & Val(MyReader("tb1_H09101"))           '5.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（入　　院）
                    strBuff &= "," & Val(MyReader("tb1_H21101"))           '6.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（計）
                    strBuff &= "," & Val(MyReader("tb1_H09201"))           '7.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09301"))           '8.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09401"))           '9.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21201"))           '10.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（計）       
                    strBuff &= "," & Val(MyReader("tb1_H09501"))           '11.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09601"))           '12.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09701"))           '13.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21301"))           '14.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     
                    strBuff &= "," & Val(MyReader("tb1_H09801"))           '15.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容件数
                    strBuff &= "," & Val(MyReader("tb1_H09901"))           '16.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容額（負担率）
                    strBuff &= "," & Val(MyReader("tb1_H10001"))           '17.　被保険者に係る療養の給付費に係る一部負担金高（計）　　　　　　　認容件数
                    ' From here the block alternates between tables: three tb2 columns, three tb3
                    ' columns, sixteen tb2 columns, then three tb3 columns. The same pattern
                    ' repeats in every block.
                    strBuff &= "," & Val(MyReader("tb2_H11201"))           '18.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11501"))           '19.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11801"))           '20.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17201"))           '21.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17501"))           '22.　　　　　〃　　　　　　　　　　　　　　　　 （介　護　老　人　保　健　施　設）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17801"))           '23.　　　　　〃　　　　　　　　　　　　　　　　 （訪　　問　　看　　護　　ス　　テ　　ー　　シ　　ョ　　ン）　　　　　　　　認容件数
                    ' This starts the run of sixteen tb2 columns, which ends at field 39.
                    strBuff &= "," & Val(MyReader("tb2_H13101"))           '24.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22101"))           '25.　一部負担金に係る割引高（減免額）(その他）　低所得者        　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13201"))           '26.　一部負担金に係る割引高（減免額）(その他）　高額療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13301"))           '27.　一部負担金に係る割引高（減免額）(その他）　区分２該当      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13401"))           '28.　一部負担金に係る割引高（減免額）(その他）　食事療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22201"))           '29.　　　　　〃　　　　　　　　　　　　　　　　 生活療養費      　　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13501"))           '30.　　　　　〃　　　　　　　　　　　　　　　　 高額介護合算療養費　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13601"))           '31.　　　　　〃　　　　　　　　　　　　　　　　 高額医療合算介護（予防）療養費　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13701"))           '32.　　　　　〃　　　　　　　　　　　　　　　　 入院時生活療養費　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22301"))           '33.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13801"))           '34.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②　生活療養費　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13901"))           '35.　　　　　〃　　　　　　　　　　　　　　　　 高額療養費（70歳未満）　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H14001"))           '36.　　　　　〃　　　　　　　　　　　　　　　　 移送費　　　　　　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H15201"))           '37. 一部負担金に係る割引高（減免額）(その他）　入院時食事負担額　　　　　　　　認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15501"))           '38. 一部負担金に係る割引高（減免額）(その他）　高額療養費（70歳以上） 　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15801"))           '39. 一部負担金に係る割引高（減免額）(その他）　その他　　　　　　　　　　　　　 認容件数　　
                    ' The three tb3 H19x columns close each block, so block 1 ends at field 42.
                    strBuff &= "," & Val(MyReader("tb3_H19201"))           '40.　　　　　〃　　　　　　　　　　　　　　　　 看護職員処遇改善特例交付金　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19501"))           '41.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費（交付額）　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19801"))           '42.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②生活療養費（交付額）　認容件数
                    ' Block 2 (fields 43-81) repeats the layout of block 1 using the 02 columns,
                    ' starting again with a quoted name field.
                    strBuff &= "," & If(MyReader("tb1_H01002") <> "", """" & MyReader("tb1_H01002") & """", "")  '43.　（国）保険者名
                    strBuff &= "," & Val(MyReader("tb1_H09102"))           '44.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（入　　院）
                    strBuff &= "," & Val(MyReader("tb1_H21102"))           '45.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（計）
                    strBuff &= "," & Val(MyReader("tb1_H09202"))           '46.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09302"))           '47.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09402"))           '48.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21202"))           '49.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（計）       
                    strBuff &= "," & Val(MyReader("tb1_H09502"))           '50.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09602"))           '51.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09702"))           '52.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21302"))           '53.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     
                    strBuff &= "," & Val(MyReader("tb1_H09802"))           '54.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容件数
                    strBuff &= "," & Val(MyReader("tb1_H09902"))           '55.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容額（負担率）
                    strBuff &= "," & Val(MyReader("tb1_H10002"))           '56.　被保険者に係る療養の給付費に係る一部負担金高（計）　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11202"))           '57.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11502"))           '58.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11802"))           '59.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17202"))           '60.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17502"))           '61.　　　　　〃　　　　　　　　　　　　　　　　 （介　護　老　人　保　健　施　設）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17802"))           '62.　　　　　〃　　　　　　　　　　　　　　　　 （訪　　問　　看　　護　　ス　　テ　　ー　　シ　　ョ　　ン）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13102"))           '63.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22102"))           '64.　一部負担金に係る割引高（減免額）(その他）　低所得者        　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13202"))           '65.　一部負担金に係る割引高（減免額）(その他）　高額療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13302"))           '66.　一部負担金に係る割引高（減免額）(その他）　区分２該当      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13402"))           '67.　一部負担金に係る割引高（減免額）(その他）　食事療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22202"))           '68.　　　　　〃　　　　　　　　　　　　　　　　 生活療養費      　　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13502"))           '69.　　　　　〃　　　　　　　　　　　　　　　　 高額介護合算療養費　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13602"))           '70.　　　　　〃　　　　　　　　　　　　　　　　 高額医療合算介護（予防）療養費　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13702"))           '71.　　　　　〃　　　　　　　　　　　　　　　　 入院時生活療養費　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22302"))           '72.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13802"))           '73.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②　生活療養費　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13902"))           '74.　　　　　〃　　　　　　　　　　　　　　　　 高額療養費（70歳未満）　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H14002"))           '75.　　　　　〃　　　　　　　　　　　　　　　　 移送費　　　　　　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H15202"))           '76. 一部負担金に係る割引高（減免額）(その他）　入院時食事負担額　　　　　　　　認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15502"))           '77. 一部負担金に係る割引高（減免額）(その他）　高額療養費（70歳以上） 　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15802"))           '78. 一部負担金に係る割引高（減免額）(その他）　その他　　　　　　　　　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb3_H19202"))           '79.　　　　　〃　　　　　　　　　　　　　　　　 看護職員処遇改善特例交付金　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19502"))           '80.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費（交付額）　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19802"))           '81.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②生活療養費（交付額）　認容件数
                    ' Block 3 (fields 82-120) uses the 03 columns in the same layout.
                    strBuff &= "," & If(MyReader("tb1_H01003") <> "", """" & MyReader("tb1_H01003") & """", "")  '82.　（国）保険者名
                    strBuff &= "," & Val(MyReader("tb1_H09103"))           '83.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（入　　院）
                    strBuff &= "," & Val(MyReader("tb1_H21103"))           '84.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（計）
                    strBuff &= "," & Val(MyReader("tb1_H09203"))           '85.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09303"))           '86.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09403"))           '87.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21203"))           '88.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（計）       
                    strBuff &= "," & Val(MyReader("tb1_H09503"))           '89.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09603"))           '90.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09703"))           '91.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21303"))           '92.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     
                    strBuff &= "," & Val(MyReader("tb1_H09803"))           '93.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容件数
                    strBuff &= "," & Val(MyReader("tb1_H09903"))           '94.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容額（負担率）
                    strBuff &= "," & Val(MyReader("tb1_H10003"))           '95.　被保険者に係る療養の給付費に係る一部負担金高（計）　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11203"))           '96.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11503"))           '97.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11803"))           '98.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17203"))           '99.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17503"))           '100.　　　　　〃　　　　　　　　　　　　　　　　 （介　護　老　人　保　健　施　設）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17803"))           '101.　　　　　〃　　　　　　　　　　　　　　　　 （訪　　問　　看　　護　　ス　　テ　　ー　　シ　　ョ　　ン）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13103"))           '102.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22103"))           '103.　一部負担金に係る割引高（減免額）(その他）　低所得者        　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13203"))           '104.　一部負担金に係る割引高（減免額）(その他）　高額療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13303"))           '105.　一部負担金に係る割引高（減免額）(その他）　区分２該当      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13403"))           '106.　一部負担金に係る割引高（減免額）(その他）　食事療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22203"))           '107.　　　　　〃　　　　　　　　　　　　　　　　 生活療養費      　　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13503"))           '108.　　　　　〃　　　　　　　　　　　　　　　　 高額介護合算療養費　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13603"))           '109.　　　　　〃　　　　　　　　　　　　　　　　 高額医療合算介護（予防）療養費　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13703"))           '110.　　　　　〃　　　　　　　　　　　　　　　　 入院時生活療養費　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22303"))           '111.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13803"))           '112.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②　生活療養費　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13903"))           '113.　　　　　〃　　　　　　　　　　　　　　　　 高額療養費（70歳未満）　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H14003"))           '114.　　　　　〃　　　　　　　　　　　　　　　　 移送費　　　　　　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H15203"))           '115. 一部負担金に係る割引高（減免額）(その他）　入院時食事負担額　　　　　　　　認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15503"))           '116. 一部負担金に係る割引高（減免額）(その他）　高額療養費（70歳以上） 　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15803"))           '117. 一部負担金に係る割引高（減免額）(その他）　その他　　　　　　　　　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb3_H19203"))           '118.　　　　　〃　　　　　　　　　　　　　　　　 看護職員処遇改善特例交付金　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19503"))           '119.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費（交付額）　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19803"))           '120.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②生活療養費（交付額）　認容件数
                    ' Block 4 (fields 121-159) uses the 04 columns in the same layout.
                    strBuff &= "," & If(MyReader("tb1_H01004") <> "", """" & MyReader("tb1_H01004") & """", "")  '121.　（国）保険者名
                    strBuff &= "," & Val(MyReader("tb1_H09104"))           '122.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（入　　院）
                    strBuff &= "," & Val(MyReader("tb1_H21104"))           '123.　被保険者に係る療養の給付費に係る一部負担金高（再掲）（計）
                    strBuff &= "," & Val(MyReader("tb1_H09204"))           '124.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09304"))           '125.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09404"))           '126.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21204"))           '127.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（計）       
                    strBuff &= "," & Val(MyReader("tb1_H09504"))           '128.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H09604"))           '129.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H09704"))           '130.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H21304"))           '131.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     
                    strBuff &= "," & Val(MyReader("tb1_H09804"))           '132.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容件数
                    strBuff &= "," & Val(MyReader("tb1_H09904"))           '133.　被保険者に係る療養の給付費に係る一部負担金高（入　　院）認容額（負担率）
                    strBuff &= "," & Val(MyReader("tb1_H10004"))           '134.　被保険者に係る療養の給付費に係る一部負担金高（計）　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11204"))           '135.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11504"))           '136.　一部負担金に係る割引高（減免額）(介護との優先調整による減額分　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H11804"))           '137.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　院）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17204"))           '138.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（入　　外）　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17504"))           '139.　　　　　〃　　　　　　　　　　　　　　　　 （介　護　老　人　保　健　施　設）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H17804"))           '140.　　　　　〃　　　　　　　　　　　　　　　　 （訪　　問　　看　　護　　ス　　テ　　ー　　シ　　ョ　　ン）　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13104"))           '141.　一部負担金に係る割引高（減免額）(その他）　　　　　　　　　（計）     　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22104"))           '142.　一部負担金に係る割引高（減免額）(その他）　低所得者        　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13204"))           '143.　一部負担金に係る割引高（減免額）(その他）　高額療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13304"))           '144.　一部負担金に係る割引高（減免額）(その他）　区分２該当      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13404"))           '145.　一部負担金に係る割引高（減免額）(その他）　食事療養費      　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22204"))           '146.　　　　　〃　　　　　　　　　　　　　　　　 生活療養費      　　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13504"))           '147.　　　　　〃　　　　　　　　　　　　　　　　 高額介護合算療養費　　　　　　　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13604"))           '148.　　　　　〃　　　　　　　　　　　　　　　　 高額医療合算介護（予防）療養費　認容件数　
                    strBuff &= "," & Val(MyReader("tb2_H13704"))           '149.　　　　　〃　　　　　　　　　　　　　　　　 入院時生活療養費　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H22304"))           '150.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13804"))           '151.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②　生活療養費　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H13904"))           '152.　　　　　〃　　　　　　　　　　　　　　　　 高額療養費（70歳未満）　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H14004"))           '153.　　　　　〃　　　　　　　　　　　　　　　　 移送費　　　　　　　　　　　　　認容件数
                    strBuff &= "," & Val(MyReader("tb2_H15204"))           '154. 一部負担金に係る割引高（減免額）(その他）　入院時食事負担額　　　　　　　　認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15504"))           '155. 一部負担金に係る割引高（減免額）(その他）　高額療養費（70歳以上） 　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H15804"))           '156. 一部負担金に係る割引高（減免額）(その他）　その他　　　　　　　　　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb3_H19204"))           '157.　　　　　〃　　　　　　　　　　　　　　　　 看護職員処遇改善特例交付金　　　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19504"))           '158.　　　　　〃　　　　　　　　　　　　　　　　 低所得者①医療給付費（交付額）　認容件数
                    strBuff &= "," & Val(MyReader("tb3_H19804"))           '159.　　　　　〃　　　　　　　　　　　　　　　　 低所得者②生活療養費（交付額）　認容件数
                    ' The last block (fields 160-197) takes the I-suffixed columns. It has no name
                    ' field and starts directly with numbers, which gives 38 fields.
                    strBuff &= "," & Val(MyReader("tb1_H091I"))            '160.　被保険者に係る療養の給付費に係る入院時一部負担金適用累計額　　　　　　　　　（入　　　院）　  (入院一部負担金計）
                    strBuff &= "," & Val(MyReader("tb1_H211I"))            '161.　被保険者に係る療養の給付費に係る入院時一部負担金適用累計額　　　　　　　　　（計）       (入院一部負担金計）
                    strBuff &= "," & Val(MyReader("tb1_H092I"))            '162.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H093I"))            '163.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H094I"))            '164.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H212I"))            '165.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　（計）       
                    strBuff &= "," & Val(MyReader("tb1_H095I"))            '166.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（入　　院）　　
                    strBuff &= "," & Val(MyReader("tb1_H096I"))            '167.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（入院外）　　
                    strBuff &= "," & Val(MyReader("tb1_H097I"))            '168.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　(決定点数点）
                    strBuff &= "," & Val(MyReader("tb1_H213I"))            '169.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（計）     
                    strBuff &= "," & Val(MyReader("tb1_H098I"))            '170.　被保険者に係る療養の給付費に係る入院時一部負担金控除額認容件数（入　　院）認容額（負担率）
                    strBuff &= "," & Val(MyReader("tb1_H099I"))            '171.　被保険者に係る療養の給付費に係る入院時一部負担金控除額認容件数（入　　院）認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb1_H100I"))            '172.　被保険者に係る療養の給付費に係る入院時一部負担金控除額認容件数（計）　　　　　　　認容額（減額後）
                    ' The tb2/tb3 alternation continues here in the same order as in the numbered
                    ' blocks.
                    strBuff &= "," & Val(MyReader("tb2_H112I"))            '173.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　（入　　院）認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H115I"))            '174.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （介護との優先調整による減額分　（入　　外）認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H118I"))            '175.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（入　　院）　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb3_H172I"))            '176.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（入　　外）　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb3_H175I"))            '177.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 （介　護　老　人　保　健　施　設）　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb3_H178I"))            '178.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 （訪　　問　　看　　護　　ス　　テ　　ー　　シ　　ョ　　ン）　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H131I"))            '179.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　　　　　　　（計）　   　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H221I"))            '180.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　低所得者      　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H132I"))            '181.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　高額療養費      　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H133I"))            '182.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　区分２該当      　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H134I"))            '183.　被保険者に係る療養の給付費に係る入院時一部負担金控除額　　　 （その他）　食事療養    　　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H222I"))            '184.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 生活療養      　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H135I"))            '185.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 高額介護合算療養費　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H136I"))            '186.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 高額医療合算介護療養費　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H137I"))            '187.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　　 入院時生活療養費　　　　　　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb2_H223I"))            '188.　        〃                                                  低所得者①医療給付費　　　　　　認容額（減額後）　
                    strBuff &= "," & Val(MyReader("tb2_H138I"))            '189.　        〃                                                  低所得者②生活療養費　　　　　　認容額（減額後）　　
                    strBuff &= "," & Val(MyReader("tb2_H139I"))            '190.　        〃                                                  高額療養費（70歳未満）　　　　　認容額（減額後）　
                    strBuff &= "," & Val(MyReader("tb2_H140I"))            '191.　        〃                                                  移送費　　　　　　　　　　　　　認容額（減額後）　
                    ' These three tb2 columns sit in the same position as fields 37-39 of block 1,
                    ' just before the closing tb3 columns.
                    strBuff &= "," & Val(MyReader("tb2_H152I"))            '192. 一部負担金に係る割引高（減免額）(その他）　入院時食事負担額　　　　　　　　認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H155I"))            '193. 一部負担金に係る割引高（減免額）(その他）　高額療養費（70歳以上） 　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb2_H158I"))            '194. 一部負担金に係る割引高（減免額）(その他）　その他　　　　　　　　　　　　　 認容件数　　
                    strBuff &= "," & Val(MyReader("tb3_H192I"))            '195.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　 看護職員処遇改善特例交付金　　　認容額（減額後）
                    strBuff &= "," & Val(MyReader("tb3_H195I"))            '196.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　 低所得者①医療給付費（交付額）　認容額（減額後）
                    ' Field 197 is the last, so a complete line has 196 commas before CNM_CUT is
                    ' applied.
                    strBuff &= "," & Val(MyReader("tb3_H198I"))            '197.　　　　　〃　　　　　　　　　　　　　　　　　　　　　　　 低所得者②生活療養費（交付額）　認容額（減額後）

                    ' The finished line goes through CNM_CUT before it is written. WriteLine adds
                    ' the line terminator and encodes the text as Shift_JIS.
                    myWriter.WriteLine(CNM_CUT(strBuff))
                    ' The counter goes up only after WriteLine returns, so OUTCNT equals the
                    ' number of lines handed to the writer.
                    OUTCNT += 1
                End While
            End If
            ' Closing flushes the buffered lines to disk. It comes before bErr is cleared, so a
            ' failure during the flush still leaves the writer for Finally to close.
            myWriter.Close()
            ' Past this point Finally no longer closes the writer itself.
            bErr = False

            ' Finally runs before this value reaches the caller, so the empty-file check and the
            ' CHKCNT update also happen on success.
            Return True

        Catch ex As Exception
            ' The error is rethrown with the method name in front and the original exception kept
            ' as InnerException. Finally still runs, so any lines written before the error stay in
            ' the file and are added to CHKCNT.
            Throw New Exception("基FD024F4国 " & ex.Message, ex)
        Finally
            ' The writer is still open only on the failure path; the success path has already
            ' closed it.
            If bErr = True Then
                myWriter.Close()
            End If
            ' A call that produced no lines leaves no file: the empty file created at the start is
            ' deleted. VB's And evaluates both operands, so File.Exists is checked even when
            ' OUTCNT is not 0.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                ' CHKCNT keeps a running total across calls. This method only adds to it and never
                ' resets it.
                CHKCNT += OUTCNT
            End If
            'データセットクローズ
            If MyReader IsNot Nothing Then
                ' The reader is disposed last, after the file handling, and only if ExecuteSql2
                ' returned one.
                MyReader.Dispose()
            End If
        End Try

    End Function

End Class
