' Recalculates derived figures in two joined yearly form tables, 様式24HF03N and 様式24HF032N, and
' writes them back row by row, either for one insurer or for every insurer flagged in 保険者マスタ.
' 基024F3続更 selects each matched pair of rows in one query and fetches four per-slot category codes
' from 様式24HF01N. For each pair it builds one UPDATE per table as SQL text and hands each to
' db.ExecuteSql. Each derived column is a tenth-fraction of a base column, and the fraction is
' chosen by the slot's category code. When the second table's 入力フラグ is 1, the stored values are
' written back through the same conversion instead of being recalculated. The query relies on
' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ being set before the call.
Partial Public Class ClsKousin


    ''' <summary>
    ''' gikbn1 chooses the scope. 0 limits the query to the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes
    ''' every insurer of the prefecture whose 保険者マスタ row has SEL = 1. Any other value matches no
    ''' rows, so nothing is updated and True is still returned. Because the Catch always rethrows,
    ''' callers receive either True or an exception, never False.
    ''' </summary>
    Public Function 基024F3続更(gikbn1 As Integer) As Boolean
        ' Declared outside the Try as Nothing so the Finally block can test it even when no reader
        ' was ever obtained.
        Dim Dr As Odbc.OdbcDataReader = Nothing
        Dim rtn As Boolean = False

        Dim sql As String = "select "
        'テーブル1
        sql = sql & " tb1.PKSEQ as tb1_PKSEQ"
        ' Both tables' PKSEQ values are selected so each UPDATE can address its own row. The
        ' tb1_/tb2_ prefixes keep the two PKSEQ columns apart when fields are read by name from
        ' the reader.
        sql = sql & ",tb2.PKSEQ as tb2_PKSEQ"
        sql = sql & ",tb1.年度 as tb1_年度"
        sql = sql & ",tb1.都道府県番号 as tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 as tb1_保険者番号"
        sql = sql & ",tb1.H01001 as tb1_H01001"
        sql = sql & ",tb1.H01002 as tb1_H01002"
        sql = sql & ",tb1.H01003 as tb1_H01003"
        sql = sql & ",tb1.H01004 as tb1_H01004"
        sql = sql & ",tb1.H07101 as tb1_H07101"
        sql = sql & ",tb1.H07102 as tb1_H07102"
        sql = sql & ",tb1.H07103 as tb1_H07103"
        sql = sql & ",tb1.H07104 as tb1_H07104"
        ' The first table's derived columns are selected too. When 入力フラグ is 1 their current values
        ' are written back instead of recalculated ones, so they must be available in the row.
        sql = sql & ",tb1.H07801 as tb1_H07801"
        sql = sql & ",tb1.H07802 as tb1_H07802"
        sql = sql & ",tb1.H07803 as tb1_H07803"
        sql = sql & ",tb1.H07804 as tb1_H07804"
        sql = sql & ",tb1.H07901 as tb1_H07901"
        sql = sql & ",tb1.H07902 as tb1_H07902"
        sql = sql & ",tb1.H07903 as tb1_H07903"
        sql = sql & ",tb1.H07904 as tb1_H07904"
        sql = sql & ",tb1.H08001 as tb1_H08001"
        sql = sql & ",tb1.H08002 as tb1_H08002"
        sql = sql & ",tb1.H08003 as tb1_H08003"
        sql = sql & ",tb1.H08004 as tb1_H08004"
        sql = sql & ",tb1.H08101 as tb1_H08101"
        sql = sql & ",tb1.H08102 as tb1_H08102"
        sql = sql & ",tb1.H08103 as tb1_H08103"
        sql = sql & ",tb1.H08104 as tb1_H08104"
        sql = sql & ",tb1.H08801 as tb1_H08801"
        sql = sql & ",tb1.H08802 as tb1_H08802"
        sql = sql & ",tb1.H08803 as tb1_H08803"
        sql = sql & ",tb1.H08804 as tb1_H08804"
        sql = sql & ",tb1.H08901 as tb1_H08901"
        sql = sql & ",tb1.H08902 as tb1_H08902"
        sql = sql & ",tb1.H08903 as tb1_H08903"
        sql = sql & ",tb1.H08904 as tb1_H08904"
        sql = sql & ",tb1.H09001 as tb1_H09001"
        sql = sql & ",tb1.H09002 as tb1_H09002"
        sql = sql & ",tb1.H09003 as tb1_H09003"
        sql = sql & ",tb1.H09004 as tb1_H09004"
        sql = sql & ",tb1.省令8条 as tb1_省令8条"
        'テーブル2
        sql = sql & ",tb2.入力フラグ as tb2_入力フラグ"
        ' H09101–H09104, H10101–H10104 and H11101–H11104 are the bases. The remaining second-table
        ' columns are the derived ones, selected so they can be kept when the flag is 1.
        sql = sql & ",tb2.H09101 as tb2_H09101"
        sql = sql & ",tb2.H09102 as tb2_H09102"
        sql = sql & ",tb2.H09103 as tb2_H09103"
        sql = sql & ",tb2.H09104 as tb2_H09104"
        sql = sql & ",tb2.H09801 as tb2_H09801"
        sql = sql & ",tb2.H09802 as tb2_H09802"
        sql = sql & ",tb2.H09803 as tb2_H09803"
        sql = sql & ",tb2.H09804 as tb2_H09804"
        sql = sql & ",tb2.H09901 as tb2_H09901"
        sql = sql & ",tb2.H09902 as tb2_H09902"
        sql = sql & ",tb2.H09903 as tb2_H09903"
        sql = sql & ",tb2.H09904 as tb2_H09904"
        sql = sql & ",tb2.H10001 as tb2_H10001"
        sql = sql & ",tb2.H10002 as tb2_H10002"
        sql = sql & ",tb2.H10003 as tb2_H10003"
        sql = sql & ",tb2.H10004 as tb2_H10004"
        sql = sql & ",tb2.H10101 as tb2_H10101"
        sql = sql & ",tb2.H10102 as tb2_H10102"
        sql = sql & ",tb2.H10103 as tb2_H10103"
        sql = sql & ",tb2.H10104 as tb2_H10104"
        sql = sql & ",tb2.H10801 as tb2_H10801"
        sql = sql & ",tb2.H10802 as tb2_H10802"
        sql = sql & ",tb2.H10803 as tb2_H10803"
        sql = sql & ",tb2.H10804 as tb2_H10804"
        sql = sql & ",tb2.H10901 as tb2_H10901"
        sql = sql & ",tb2.H10902 as tb2_H10902"
        sql = sql & ",tb2.H10903 as tb2_H10903"
        sql = sql & ",tb2.H10904 as tb2_H10904"
        sql = sql & ",tb2.H11001 as tb2_H11001"
        sql = sql & ",tb2.H11002 as tb2_H11002"
        sql = sql & ",tb2.H11003 as tb2_H11003"
        sql = sql & ",tb2.H11004 as tb2_H11004"
        sql = sql & ",tb2.H11101 as tb2_H11101"
        sql = sql & ",tb2.H11102 as tb2_H11102"
        sql = sql & ",tb2.H11103 as tb2_H11103"
        sql = sql & ",tb2.H11104 as tb2_H11104"
        sql = sql & ",tb2.H11801 as tb2_H11801"
        sql = sql & ",tb2.H11802 as tb2_H11802"
        sql = sql & ",tb2.H11803 as tb2_H11803"
        sql = sql & ",tb2.H11804 as tb2_H11804"
        sql = sql & ",tb2.H11901 as tb2_H11901"
        sql = sql & ",tb2.H11902 as tb2_H11902"
        sql = sql & ",tb2.H11903 as tb2_H11903"
        sql = sql & ",tb2.H11904 as tb2_H11904"
        sql = sql & ",tb2.H12001 as tb2_H12001"
        sql = sql & ",tb2.H12002 as tb2_H12002"
        sql = sql & ",tb2.H12003 as tb2_H12003"
        sql = sql & ",tb2.H12004 as tb2_H12004"

        ' The inner join yields a row only when both tables hold a record with the same year,
        ' prefecture and insurer, so a record present in just one table is never recalculated. If
        ' several second-table rows matched one first-table row, the first-table row would be
        ' updated once per match.
        sql = sql & " from 様式24HF03N as tb1"
        ' The join keys are the same three columns that every later lookup uses to fetch related
        ' values for the row.
        sql = sql & " inner join 様式24HF032N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The year is quoted as text, while the prefecture and insurer numbers are inserted as
        ' bare numbers. gikbn1 is written into the SQL as literal comparisons such as 0 = 0, so
        ' the database decides which branch of the OR applies. Rows with no 保険者マスタ entry make the
        ' subquery NULL, and NULL = 1 is not true, so those rows are excluded when gikbn1 is 1.
        sql = sql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'" _
                    & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & "  and  (( " & gikbn1.ToString() & " = 0 " _
                    & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
                    & "  or  ( " & gikbn1.ToString() & "= 1 " _
                    & " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号" _
                    & "  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' Every value used for a row comes from that row's reader fields or from fresh lookups
            ' in tables this method does not change. So the two UPDATEs for a row do not depend on
            ' each other, and earlier rows' updates do not feed later rows.
            Dr = db.ExecuteSql2(sql)
            ' With no matching rows the loop is skipped entirely and the method still reaches rtn
            ' = True.
            If Dr.HasRows Then

                Dim ss As String

                Do While Dr.Read()
                    ' 年度 is held as a Date and turned back into text by string concatenation
                    ' whenever it is placed in the filters for Refer and Refer2 below. The
                    ' prefecture and insurer numbers are held as Decimal and concatenated
                    ' unquoted.
                    Dim set_nendo As Date = Dr("tb1_年度")
                    Dim set_todofuken As Decimal = Dr("tb1_都道府県番号")
                    Dim set_hokensya As Decimal = Dr("tb1_保険者番号")

                    '基本情報1から都道府県ｺｰﾄﾞ、保険者ｺｰﾄﾞを取得
                    Dim set_sansentei_areasyubetu1 As Decimal = Refer2("様式24HF01N", "H04101", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, "")
                    ' Each of the four slots has its own category code, taken from H04101–H04104
                    ' of 様式24HF01N for the same key, and slot n of every derived column uses code
                    ' n. Codes 1 and 2 select the higher fractions. Any other value, including 0,
                    ' falls through to the lowest fraction, or to 0 for the 2/10 groups.
                    Dim set_sansentei_areasyubetu2 As Decimal = Refer2("様式24HF01N", "H04102", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, "")
                    Dim set_sansentei_areasyubetu3 As Decimal = Refer2("様式24HF01N", "H04103", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, "")
                    Dim set_sansentei_areasyubetu4 As Decimal = Refer2("様式24HF01N", "H04104", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, "")

                    'テーブル1の計算用変数設定
                    Dim tb1_calc_H07101 As Decimal = Dr("tb1_H07101") 'II-7(1)-ｲ-１
                    ' Only the bases are copied into Decimal locals. The derived values of a row
                    ' never feed another calculation, so nothing else from the first table is
                    ' needed here.
                    Dim tb1_calc_H07102 As Decimal = Dr("tb1_H07102") 'II-7(1)-ｲ-２
                    Dim tb1_calc_H07103 As Decimal = Dr("tb1_H07103") 'II-7(1)-ｲ-3
                    Dim tb1_calc_H07104 As Decimal = Dr("tb1_H07104") 'II-7(1)-ｲ-4

                    ' H08101–H08104 feed H08801–H09004 in exactly the same way that H07101–H07104
                    ' feed H07801–H08004.
                    Dim tb1_calc_H08101 As Decimal = Dr("tb1_H08101") 'II-10(1)-1
                    Dim tb1_calc_H08102 As Decimal = Dr("tb1_H08102") 'II-10(1)-2
                    Dim tb1_calc_H08103 As Decimal = Dr("tb1_H08103") 'II-10(1)-3
                    Dim tb1_calc_H08104 As Decimal = Dr("tb1_H08104") 'II-10(1)-4

                    'テーブル2の計算用変数設定
                    Dim tb2_calc_H09101 As Decimal = Dr("tb2_H09101") 'I-6-七イ-１
                    ' Mapping of bases to derived groups in the second table: H09101–H09104 feed
                    ' H09801–H10004, H10101–H10104 feed H10801–H11004, and H11101–H11104 feed
                    ' H11801–H12004.
                    Dim tb2_calc_H09102 As Decimal = Dr("tb2_H09102") 'I-6-七イ-2
                    Dim tb2_calc_H09103 As Decimal = Dr("tb2_H09103") 'I-6-七イ-3
                    Dim tb2_calc_H09104 As Decimal = Dr("tb2_H09104") 'I-6-七イ-4
                    Dim tb2_calc_H10101 As Decimal = Dr("tb2_H10101") 'I-7-1
                    Dim tb2_calc_H10102 As Decimal = Dr("tb2_H10102") 'I-7-2
                    Dim tb2_calc_H10103 As Decimal = Dr("tb2_H10103") 'I-7-3
                    Dim tb2_calc_H10104 As Decimal = Dr("tb2_H10104") 'I-7-4
                    Dim tb2_calc_H11101 As Decimal = Dr("tb2_H11101") 'I-9-1
                    Dim tb2_calc_H11102 As Decimal = Dr("tb2_H11102") 'I-9-2
                    Dim tb2_calc_H11103 As Decimal = Dr("tb2_H11103") 'I-9-3
                    Dim tb2_calc_H11104 As Decimal = Dr("tb2_H11104") 'I-9-4

                    'セット機能以外で入力された時はテーブル1を計算するためここで再計算を行う
                    'テーブル1のUPDATE
                    ss = "UPDATE 様式24HF03N SET "
                    ' H01001–H01004 are copied as text from 様式24HF02N for the same key, and single
                    ' quotes in the fetched value are doubled so the literal stays intact. These
                    ' four columns are refreshed regardless of 入力フラグ.
                    ss = ss & " H01001 =  '" & Replace(Refer("様式24HF02N", "H01001", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, ""), "'", "''") & "'" 'II-1-1
                    ss = ss & ",H01002 =  '" & Replace(Refer("様式24HF02N", "H01002", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, ""), "'", "''") & "'" 'II-1-2
                    ss = ss & ",H01003 =  '" & Replace(Refer("様式24HF02N", "H01003", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, ""), "'", "''") & "'" 'II-1-3
                    ss = ss & ",H01004 =  '" & Replace(Refer("様式24HF02N", "H01004", "年度 = '" & set_nendo & "' And 都道府県番号 = " & set_todofuken & " And 保険者番号 = " & set_hokensya, ""), "'", "''") & "'" 'II-1-4
                    ' First derived group. Flag 1 writes back the stored H07801. Otherwise code 1
                    ' gives 7/10, code 2 gives 6/10 and any other code 5/10 of the base: with
                    ' H07101 = 1000 that is 700, 600 or 500. The chosen value goes through CDec
                    ' and cm.Round(…, 0, 2) and is concatenated as a bare number.
                    ss = ss & ",H07801 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07801"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H07101 * 7 / 10, If(set_sansentei_areasyubetu1 = 2, tb1_calc_H07101 * 6 / 10, tb1_calc_H07101 * 5 / 10)))), 0, 2) 'II-7(1)-ｲ-6 = II-7(1)-ｲ-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07802 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07802"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H07102 * 7 / 10, If(set_sansentei_areasyubetu2 = 2, tb1_calc_H07102 * 6 / 10, tb1_calc_H07102 * 5 / 10)))), 0, 2) 'II-7(1)-ｲ-7 = II-7(1)-ｲ-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07803 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07803"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H07103 * 7 / 10, If(set_sansentei_areasyubetu3 = 2, tb1_calc_H07103 * 6 / 10, tb1_calc_H07103 * 5 / 10)))), 0, 2) 'II-7(1)-ｲ-8 = II-7(1)-ｲ-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07804 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07804"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H07104 * 7 / 10, If(set_sansentei_areasyubetu4 = 2, tb1_calc_H07104 * 6 / 10, tb1_calc_H07104 * 5 / 10)))), 0, 2) 'II-7(1)-ｲ-9 = II-7(1)-ｲ-4 * 保険者区分に対応した数値 / 10
                    ' Second derived group. It uses the same base with 5/10, 4/10 and 3/10, so
                    ' H07101 = 1000 gives 500 for code 1, 400 for code 2 and 300 otherwise.
                    ss = ss & ",H07901 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07901"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H07101 * 5 / 10, If(set_sansentei_areasyubetu1 = 2, tb1_calc_H07101 * 4 / 10, tb1_calc_H07101 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-10 = II-7(1)-ｲ-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07902 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07902"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H07102 * 5 / 10, If(set_sansentei_areasyubetu2 = 2, tb1_calc_H07102 * 4 / 10, tb1_calc_H07102 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-11 = II-7(1)-ｲ-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07903 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07903"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H07103 * 5 / 10, If(set_sansentei_areasyubetu3 = 2, tb1_calc_H07103 * 4 / 10, tb1_calc_H07103 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-12 = II-7(1)-ｲ-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H07904 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H07904"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H07104 * 5 / 10, If(set_sansentei_areasyubetu4 = 2, tb1_calc_H07104 * 4 / 10, tb1_calc_H07104 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-13 = II-7(1)-ｲ-4 * 保険者区分に対応した数値 / 10
                    ' Third derived group. It has a value only for code 1, at 2/10 of the base
                    ' (200 for a base of 1000). Every other code writes 0 rather than keeping the
                    ' stored value, unless 入力フラグ is 1.
                    ss = ss & ",H08001 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08001"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H07101 * 2 / 10, 0))), 0, 2) 'II-7(2)-ｸ-1 = II-7(1)-ｲ-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08002 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08002"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H07102 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-2-2 = II-7(1)-ｲ-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08003 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08003"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H07103 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-3-3 = II-7(1)-ｲ-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08004 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08004"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H07104 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-4-4 = II-7(1)-ｲ-4 * 保険者区分に対応した数値 / 10
                    ' The II-10(1) bases follow the same 7-6-5, 5-4-3 and 2-or-0 tenths. For
                    ' example, code 2 with H08102 = 250 gives H08802 = 150, H08902 = 100 and
                    ' H09002 = 0.
                    ss = ss & ",H08801 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08801"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H08101 * 7 / 10, If(set_sansentei_areasyubetu1 = 2, tb1_calc_H08101 * 6 / 10, tb1_calc_H08101 * 5 / 10)))), 0, 2) 'II-10(1)-イ-6 = II-10(1)-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08802 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08802"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H08102 * 7 / 10, If(set_sansentei_areasyubetu2 = 2, tb1_calc_H08102 * 6 / 10, tb1_calc_H08102 * 5 / 10)))), 0, 2) 'II-10(1)-イ-7 = II-10(1)-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08803 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08803"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H08103 * 7 / 10, If(set_sansentei_areasyubetu3 = 2, tb1_calc_H08103 * 6 / 10, tb1_calc_H08103 * 5 / 10)))), 0, 2) 'II-10(1)-イ-8 = II-10(1)-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08804 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08804"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H08104 * 7 / 10, If(set_sansentei_areasyubetu4 = 2, tb1_calc_H08104 * 6 / 10, tb1_calc_H08104 * 5 / 10)))), 0, 2) 'II-10(1)-イ-9 = II-10(1)-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08901 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08901"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H08101 * 5 / 10, If(set_sansentei_areasyubetu1 = 2, tb1_calc_H08101 * 4 / 10, tb1_calc_H08101 * 3 / 10)))), 0, 2) 'II-10(1)-イ-10 = II-10(1)-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08902 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08902"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H08102 * 5 / 10, If(set_sansentei_areasyubetu2 = 2, tb1_calc_H08102 * 4 / 10, tb1_calc_H08102 * 3 / 10)))), 0, 2) 'II-10(1)-イ-11 = II-10(1)-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08903 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08903"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H08103 * 5 / 10, If(set_sansentei_areasyubetu3 = 2, tb1_calc_H08103 * 4 / 10, tb1_calc_H08103 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-12 = II-7(1)-ｲ-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H08904 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H08904"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H08104 * 5 / 10, If(set_sansentei_areasyubetu4 = 2, tb1_calc_H08104 * 4 / 10, tb1_calc_H08104 * 3 / 10)))), 0, 2) 'II-7(1)-ｲ-13 = II-7(1)-ｲ-4 * 保険者区分に対応した数値 / 10
                    ' As with H08001–H08004, only code 1 yields a nonzero value here: with H08101
                    ' = 300 and code 1, H09001 becomes 60.
                    ss = ss & ",H09001 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H09001"), If(set_sansentei_areasyubetu1 = 1, tb1_calc_H08101 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-6-6 = II-7(1)-ｲ-1 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H09002 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H09002"), If(set_sansentei_areasyubetu2 = 1, tb1_calc_H08102 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-2-2 = II-7(1)-ｲ-2 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H09003 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H09003"), If(set_sansentei_areasyubetu3 = 1, tb1_calc_H08103 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-3-3 = II-7(1)-ｲ-3 * 保険者区分に対応した数値 / 10
                    ss = ss & ",H09004 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb1_H09004"), If(set_sansentei_areasyubetu4 = 1, tb1_calc_H08104 * 2 / 10, 0))), 0, 2) 'II-7(1)-ｲ-4-4 = II-7(1)-ｲ-4 * 保険者区分に対応した数値 / 10
                    ' 省令8条 is always replaced, regardless of 入力フラグ, with the 基盤 column of 算定省令.
                    ' That table is keyed by NENDO, TCD and HCD rather than the form tables'
                    ' column names. Quotes are doubled as for H01001.
                    ss = ss & ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & set_nendo & "' And TCD = " & set_todofuken & " And HCD = " & set_hokensya, ""), "'", "''") & "'"

                    ' The first table's own PKSEQ from the join limits this UPDATE to the row just
                    ' read, leaving other years and insurers untouched.
                    ss = ss & " where PKSEQ = " & Dr("tb1_PKSEQ") & ";"
                    ' Handed over before the second table's statement is built. Neither statement
                    ' uses a value computed for the other, so their order does not change the
                    ' results.
                    db.ExecuteSql(ss)

                    'セット機能以外で入力された時はテーブル1を計算するためここで再計算を行う
                    'テーブル2のUPDATE
                    ss = "UPDATE 様式24HF032N SET "
                    ' The second table uses the same three patterns, driven by the same 入力フラグ and
                    ' the same four category codes. With H09101 = 400 and code 1, H09801 becomes
                    ' 280, H09901 200 and H10001 80.
                    ss = ss & " H09801 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09801"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H09101 * 7 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H09101 * 6 / 10, tb2_calc_H09101 * 5 / 10)))), 0, 2)
                    ss = ss & ",H09802 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09802"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H09102 * 7 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H09102 * 6 / 10, tb2_calc_H09102 * 5 / 10)))), 0, 2)
                    ss = ss & ",H09803 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09803"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H09103 * 7 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H09103 * 6 / 10, tb2_calc_H09103 * 5 / 10)))), 0, 2)
                    ss = ss & ",H09804 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09804"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H09104 * 7 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H09104 * 6 / 10, tb2_calc_H09104 * 5 / 10)))), 0, 2)
                    ss = ss & ",H09901 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09901"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H09101 * 5 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H09101 * 4 / 10, tb2_calc_H09101 * 3 / 10)))), 0, 2)
                    ss = ss & ",H09902 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09902"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H09102 * 5 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H09102 * 4 / 10, tb2_calc_H09102 * 3 / 10)))), 0, 2)
                    ss = ss & ",H09903 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09903"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H09103 * 5 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H09103 * 4 / 10, tb2_calc_H09103 * 3 / 10)))), 0, 2)
                    ss = ss & ",H09904 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H09904"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H09104 * 5 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H09104 * 4 / 10, tb2_calc_H09104 * 3 / 10)))), 0, 2)
                    ' As in the first table, this 2/10 group writes 0 for every code except 1
                    ' unless the flag keeps the stored value.
                    ss = ss & ",H10001 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10001"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H09101 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H10002 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10002"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H09102 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H10003 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10003"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H09103 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H10004 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10004"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H09104 * 2 / 10, 0))), 0, 2)
                    ' I-7 bases H10101–H10104 feed the 7-6-5 tenths here. Code 3 with H10103 = 90
                    ' gives H10803 = 45.
                    ss = ss & ",H10801 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10801"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H10101 * 7 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H10101 * 6 / 10, tb2_calc_H10101 * 5 / 10)))), 0, 2)
                    ss = ss & ",H10802 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10802"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H10102 * 7 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H10102 * 6 / 10, tb2_calc_H10102 * 5 / 10)))), 0, 2)
                    ss = ss & ",H10803 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10803"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H10103 * 7 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H10103 * 6 / 10, tb2_calc_H10103 * 5 / 10)))), 0, 2)
                    ss = ss & ",H10804 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10804"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H10104 * 7 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H10104 * 6 / 10, tb2_calc_H10104 * 5 / 10)))), 0, 2)
                    ss = ss & ",H10901 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10901"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H10101 * 5 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H10101 * 4 / 10, tb2_calc_H10101 * 3 / 10)))), 0, 2)
                    ss = ss & ",H10902 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10902"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H10102 * 5 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H10102 * 4 / 10, tb2_calc_H10102 * 3 / 10)))), 0, 2)
                    ss = ss & ",H10903 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10903"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H10103 * 5 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H10103 * 4 / 10, tb2_calc_H10103 * 3 / 10)))), 0, 2)
                    ss = ss & ",H10904 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H10904"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H10104 * 5 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H10104 * 4 / 10, tb2_calc_H10104 * 3 / 10)))), 0, 2)
                    ' Code 1 with H10101 = 90 gives H11001 = 18, and any other code gives 0.
                    ss = ss & ",H11001 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11001"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H10101 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H11002 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11002"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H10102 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H11003 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11003"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H10103 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H11004 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11004"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H10104 * 2 / 10, 0))), 0, 2)
                    ' I-9 bases H11101–H11104 go through the same three patterns, ending with
                    ' H12001–H12004.
                    ss = ss & ",H11801 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11801"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H11101 * 7 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H11101 * 6 / 10, tb2_calc_H11101 * 5 / 10)))), 0, 2)
                    ss = ss & ",H11802 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11802"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H11102 * 7 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H11102 * 6 / 10, tb2_calc_H11102 * 5 / 10)))), 0, 2)
                    ss = ss & ",H11803 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11803"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H11103 * 7 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H11103 * 6 / 10, tb2_calc_H11103 * 5 / 10)))), 0, 2)
                    ss = ss & ",H11804 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11804"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H11104 * 7 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H11104 * 6 / 10, tb2_calc_H11104 * 5 / 10)))), 0, 2)
                    ss = ss & ",H11901 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11901"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H11101 * 5 / 10, If(set_sansentei_areasyubetu1 = 2, tb2_calc_H11101 * 4 / 10, tb2_calc_H11101 * 3 / 10)))), 0, 2)
                    ss = ss & ",H11902 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11902"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H11102 * 5 / 10, If(set_sansentei_areasyubetu2 = 2, tb2_calc_H11102 * 4 / 10, tb2_calc_H11102 * 3 / 10)))), 0, 2)
                    ss = ss & ",H11903 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11903"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H11103 * 5 / 10, If(set_sansentei_areasyubetu3 = 2, tb2_calc_H11103 * 4 / 10, tb2_calc_H11103 * 3 / 10)))), 0, 2)
                    ss = ss & ",H11904 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H11904"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H11104 * 5 / 10, If(set_sansentei_areasyubetu4 = 2, tb2_calc_H11104 * 4 / 10, tb2_calc_H11104 * 3 / 10)))), 0, 2)
                    ss = ss & ",H12001 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H12001"), If(set_sansentei_areasyubetu1 = 1, tb2_calc_H11101 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H12002 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H12002"), If(set_sansentei_areasyubetu2 = 1, tb2_calc_H11102 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H12003 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H12003"), If(set_sansentei_areasyubetu3 = 1, tb2_calc_H11103 * 2 / 10, 0))), 0, 2)
                    ss = ss & ",H12004 =  " & cm.Round(CDec(If(Dr("tb2_入力フラグ") = 1, Dr("tb2_H12004"), If(set_sansentei_areasyubetu4 = 1, tb2_calc_H11104 * 2 / 10, 0))), 0, 2)

                    ' The second table's row is addressed by tb2_PKSEQ, which is why both keys
                    ' were selected in the query.
                    ss = ss & " where PKSEQ = " & Dr("tb2_PKSEQ") & ";"
                    db.ExecuteSql(ss)

                Loop
            End If

            ' Reached only after every joined row has been read and both of its statements handed
            ' to db.ExecuteSql.
            rtn = True

        Catch ex As Exception
            ' Any failure is rethrown with the method name prefixed to the message and the
            ' original exception kept as InnerException. This covers a failed lookup, a conversion
            ' of a null or non-numeric field, or a rejected statement. Rows already processed
            ' before the failure are not revisited here.
            Throw New Exception("基024F3続更 " & ex.Message, ex)
        Finally
            ' Runs on both the normal path and the error path, so the reader is released even when
            ' a statement inside the loop fails.
            If Dr IsNot Nothing Then Dr.Dispose()
        End Try

        Return rtn

    End Function

End Class
