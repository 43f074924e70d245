' Writes a Shift_JIS comma-separated file at pPATH with one line per insurer for one year and one
' prefecture. The values come from three tables joined on year, prefecture number and insurer
' number, and a fourth table limits which insurers are included. Each line's insurer number can be
' replaced by the value Refer returns for it. Numeric columns pass through Val, so empty or
' non-numeric text becomes 0. If no line is written the file is deleted; otherwise the line count
' in OUTCNT is added to CHKCNT, and errors are rethrown with the method name in front.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    '■■■編集メソッド追加場所■■■
    '***** FD022F48 *****
    Public Function 基FD022F4国(ByVal pPATH As String _
                              , ByVal pﾈﾝﾄﾞ As String _
                              , ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean
        Dim w_Reader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        ' Tracks whether the writer still needs closing, so Finally closes it only when the normal
        ' close was skipped by an exception.
        Dim sw_Open As Boolean = False

        ' Each column is selected under a table-prefixed alias such as tb1_H09101. Rows are later
        ' read by alias, so the order of this list does not set the order of the output fields.
        SQL = "select "
        ' tb1 supplies the key fields, the text columns H01001–H01004, and H091–H100 with suffixes
        ' 01–04 and I.
        SQL &= " tb1.年度 As tb1_年度"                               '           年度
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"               '都道府県番号
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"                   '   保険者番号
        SQL &= ",tb1.H01001 As tb1_H01001"
        SQL &= ",tb1.H09101 As tb1_H09101"
        SQL &= ",tb1.H09201 As tb1_H09201"
        SQL &= ",tb1.H09301 As tb1_H09301"
        SQL &= ",tb1.H09401 As tb1_H09401"
        SQL &= ",tb1.H09501 As tb1_H09501"
        SQL &= ",tb1.H09601 As tb1_H09601"
        SQL &= ",tb1.H09701 As tb1_H09701"
        SQL &= ",tb1.H09801 As tb1_H09801"
        SQL &= ",tb1.H09901 As tb1_H09901"
        SQL &= ",tb1.H10001 As tb1_H10001"
        SQL &= ",tb1.H01002 As tb1_H01002"
        SQL &= ",tb1.H09102 As tb1_H09102"
        SQL &= ",tb1.H09202 As tb1_H09202"
        SQL &= ",tb1.H09302 As tb1_H09302"
        SQL &= ",tb1.H09402 As tb1_H09402"
        SQL &= ",tb1.H09502 As tb1_H09502"
        SQL &= ",tb1.H09602 As tb1_H09602"
        SQL &= ",tb1.H09702 As tb1_H09702"
        SQL &= ",tb1.H09802 As tb1_H09802"
        SQL &= ",tb1.H09902 As tb1_H09902"
        SQL &= ",tb1.H10002 As tb1_H10002"
        SQL &= ",tb1.H01003 As tb1_H01003"
        SQL &= ",tb1.H09103 As tb1_H09103"
        SQL &= ",tb1.H09203 As tb1_H09203"
        SQL &= ",tb1.H09303 As tb1_H09303"
        SQL &= ",tb1.H09403 As tb1_H09403"
        SQL &= ",tb1.H09503 As tb1_H09503"
        SQL &= ",tb1.H09603 As tb1_H09603"
        SQL &= ",tb1.H09703 As tb1_H09703"
        SQL &= ",tb1.H09803 As tb1_H09803"
        SQL &= ",tb1.H09903 As tb1_H09903"
        SQL &= ",tb1.H10003 As tb1_H10003"
        SQL &= ",tb1.H01004 As tb1_H01004"
        SQL &= ",tb1.H09104 As tb1_H09104"
        SQL &= ",tb1.H09204 As tb1_H09204"
        SQL &= ",tb1.H09304 As tb1_H09304"
        SQL &= ",tb1.H09404 As tb1_H09404"
        SQL &= ",tb1.H09504 As tb1_H09504"
        SQL &= ",tb1.H09604 As tb1_H09604"
        SQL &= ",tb1.H09704 As tb1_H09704"
        SQL &= ",tb1.H09804 As tb1_H09804"
        SQL &= ",tb1.H09904 As tb1_H09904"
        SQL &= ",tb1.H10004 As tb1_H10004"
        SQL &= ",tb1.H091I As tb1_H091I"
        SQL &= ",tb1.H092I As tb1_H092I"
        SQL &= ",tb1.H093I As tb1_H093I"
        SQL &= ",tb1.H094I As tb1_H094I"
        SQL &= ",tb1.H095I As tb1_H095I"
        SQL &= ",tb1.H096I As tb1_H096I"
        SQL &= ",tb1.H097I As tb1_H097I"
        SQL &= ",tb1.H098I As tb1_H098I"
        SQL &= ",tb1.H099I As tb1_H099I"
        SQL &= ",tb1.H100I As tb1_H100I"
        ' tb2 supplies H112, H115, H118, H131–H140, H152, H155 and H158, each with suffixes 01–04
        ' and I.
        SQL &= ",tb2.H11201 As tb2_H11201"
        SQL &= ",tb2.H11501 As tb2_H11501"
        SQL &= ",tb2.H11801 As tb2_H11801"
        SQL &= ",tb2.H13101 As tb2_H13101"
        SQL &= ",tb2.H13201 As tb2_H13201"
        SQL &= ",tb2.H13301 As tb2_H13301"
        SQL &= ",tb2.H13401 As tb2_H13401"
        SQL &= ",tb2.H13501 As tb2_H13501"
        SQL &= ",tb2.H13601 As tb2_H13601"
        SQL &= ",tb2.H13701 As tb2_H13701"
        SQL &= ",tb2.H13801 As tb2_H13801"
        SQL &= ",tb2.H13901 As tb2_H13901"
        SQL &= ",tb2.H14001 As tb2_H14001"
        SQL &= ",tb2.H15201 As tb2_H15201"
        SQL &= ",tb2.H15501 As tb2_H15501"
        SQL &= ",tb2.H15801 As tb2_H15801"
        SQL &= ",tb2.H11202 As tb2_H11202"
        SQL &= ",tb2.H11502 As tb2_H11502"
        SQL &= ",tb2.H11802 As tb2_H11802"
        SQL &= ",tb2.H13102 As tb2_H13102"
        SQL &= ",tb2.H13202 As tb2_H13202"
        SQL &= ",tb2.H13302 As tb2_H13302"
        SQL &= ",tb2.H13402 As tb2_H13402"
        SQL &= ",tb2.H13502 As tb2_H13502"
        SQL &= ",tb2.H13602 As tb2_H13602"
        SQL &= ",tb2.H13702 As tb2_H13702"
        SQL &= ",tb2.H13802 As tb2_H13802"
        SQL &= ",tb2.H13902 As tb2_H13902"
        SQL &= ",tb2.H14002 As tb2_H14002"
        SQL &= ",tb2.H15202 As tb2_H15202"
        SQL &= ",tb2.H15502 As tb2_H15502"
        SQL &= ",tb2.H15802 As tb2_H15802"
        SQL &= ",tb2.H11203 As tb2_H11203"
        SQL &= ",tb2.H11503 As tb2_H11503"
        SQL &= ",tb2.H11803 As tb2_H11803"
        SQL &= ",tb2.H13103 As tb2_H13103"
        SQL &= ",tb2.H13203 As tb2_H13203"
        SQL &= ",tb2.H13303 As tb2_H13303"
        SQL &= ",tb2.H13403 As tb2_H13403"
        SQL &= ",tb2.H13503 As tb2_H13503"
        SQL &= ",tb2.H13603 As tb2_H13603"
        SQL &= ",tb2.H13703 As tb2_H13703"
        SQL &= ",tb2.H13803 As tb2_H13803"
        SQL &= ",tb2.H13903 As tb2_H13903"
        SQL &= ",tb2.H14003 As tb2_H14003"
        SQL &= ",tb2.H15203 As tb2_H15203"
        SQL &= ",tb2.H15503 As tb2_H15503"
        SQL &= ",tb2.H15803 As tb2_H15803"
        SQL &= ",tb2.H11204 As tb2_H11204"
        SQL &= ",tb2.H11504 As tb2_H11504"
        SQL &= ",tb2.H11804 As tb2_H11804"
        SQL &= ",tb2.H13104 As tb2_H13104"
        SQL &= ",tb2.H13204 As tb2_H13204"
        SQL &= ",tb2.H13304 As tb2_H13304"
        SQL &= ",tb2.H13404 As tb2_H13404"
        SQL &= ",tb2.H13504 As tb2_H13504"
        SQL &= ",tb2.H13604 As tb2_H13604"
        SQL &= ",tb2.H13704 As tb2_H13704"
        SQL &= ",tb2.H13804 As tb2_H13804"
        SQL &= ",tb2.H13904 As tb2_H13904"
        SQL &= ",tb2.H14004 As tb2_H14004"
        SQL &= ",tb2.H15204 As tb2_H15204"
        SQL &= ",tb2.H15504 As tb2_H15504"
        SQL &= ",tb2.H15804 As tb2_H15804"
        SQL &= ",tb2.H112I As tb2_H112I"
        SQL &= ",tb2.H115I As tb2_H115I"
        SQL &= ",tb2.H118I As tb2_H118I"
        SQL &= ",tb2.H131I As tb2_H131I"
        SQL &= ",tb2.H132I As tb2_H132I"
        SQL &= ",tb2.H133I As tb2_H133I"
        SQL &= ",tb2.H134I As tb2_H134I"
        SQL &= ",tb2.H135I As tb2_H135I"
        SQL &= ",tb2.H136I As tb2_H136I"
        SQL &= ",tb2.H137I As tb2_H137I"
        SQL &= ",tb2.H138I As tb2_H138I"
        SQL &= ",tb2.H139I As tb2_H139I"
        SQL &= ",tb2.H140I As tb2_H140I"
        SQL &= ",tb2.H152I As tb2_H152I"
        SQL &= ",tb2.H155I As tb2_H155I"
        SQL &= ",tb2.H158I As tb2_H158I"
        ' tb3 supplies H172, H175, H178, H192, H195 and H198, each with suffixes 01–04 and I.
        SQL &= ",tb3.H17201 As tb3_H17201"
        SQL &= ",tb3.H17501 As tb3_H17501"
        SQL &= ",tb3.H17801 As tb3_H17801"
        SQL &= ",tb3.H19201 As tb3_H19201"
        SQL &= ",tb3.H19501 As tb3_H19501"
        SQL &= ",tb3.H19801 As tb3_H19801"
        SQL &= ",tb3.H17202 As tb3_H17202"
        SQL &= ",tb3.H17502 As tb3_H17502"
        SQL &= ",tb3.H17802 As tb3_H17802"
        SQL &= ",tb3.H19202 As tb3_H19202"
        SQL &= ",tb3.H19502 As tb3_H19502"
        SQL &= ",tb3.H19802 As tb3_H19802"
        SQL &= ",tb3.H17203 As tb3_H17203"
        SQL &= ",tb3.H17503 As tb3_H17503"
        SQL &= ",tb3.H17803 As tb3_H17803"
        SQL &= ",tb3.H19203 As tb3_H19203"
        SQL &= ",tb3.H19503 As tb3_H19503"
        SQL &= ",tb3.H19803 As tb3_H19803"
        SQL &= ",tb3.H17204 As tb3_H17204"
        SQL &= ",tb3.H17504 As tb3_H17504"
        SQL &= ",tb3.H17804 As tb3_H17804"
        SQL &= ",tb3.H19204 As tb3_H19204"
        SQL &= ",tb3.H19504 As tb3_H19504"
        SQL &= ",tb3.H19804 As tb3_H19804"
        SQL &= ",tb3.H172I As tb3_H172I"
        SQL &= ",tb3.H175I As tb3_H175I"
        SQL &= ",tb3.H178I As tb3_H178I"
        SQL &= ",tb3.H192I As tb3_H192I"
        SQL &= ",tb3.H195I As tb3_H195I"
        SQL &= ",tb3.H198I As tb3_H198I"

        ' All joins are inner joins, so an insurer missing from any of the three data tables, or
        ' from the selection table, produces no line.
        SQL &= " from 様式22HF4 As tb1 "
        SQL &= " inner join 様式22HF42 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQL &= " inner join 様式22HF43 As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' The selection table is matched on year and insurer number only, through its NENDO and
        ' HCD columns, not on prefecture.
        SQL &= " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"

        ' Only insurers whose selection row has DIV 'K' and 集計SEL01 = 1 are exported, and insurer
        ' number 0 is excluded. The year is embedded as a quoted literal with single quotes
        ' doubled, so it stays one literal. The prefecture passes through Val, so only its leading
        ' number reaches the SQL: "13" gives 13, and non-numeric text gives 0.
        SQL &= "  where  tb4.DIV='K'" _
            & "   and   tb4.集計SEL01=1" _
            & "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" _
            & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
             & "   and   tb1.保険者番号<>0 "

        ' Sets the line order of the file: ascending insurer number within the single year and
        ' prefecture requested.
        SQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        ' Becomes True only after the writer closes cleanly.
        RTN = False

        ' Code page 932 is Shift_JIS, so Japanese text in the quoted columns is written in that
        ' encoding.
        Dim enc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so any existing file at pPATH is overwritten. The writer is created
        ' before Try, so a failure opening the file propagates without the method-name prefix and
        ' skips the cleanup in Finally.
        Dim sw As New StreamWriter(pPATH, False, enc)

        sw_Open = True

        Try

            '件数取得
            OUTCNT = 0
            ' The reader returned by DBC.ExecuteSql2 is disposed in Finally whether or not the
            ' loop completes.
            w_Reader = DBC.ExecuteSql2(SQL)
            ' With no rows nothing is written and OUTCNT stays 0, so Finally deletes the newly
            ' created file.
            If w_Reader.HasRows Then
                Do While w_Reader.Read

                    ' pﾈﾝﾄﾞ must convert through CDate. Otherwise the first row throws and the
                    ' call fails with the wrapped message, after the file was already created and
                    ' then deleted. The value is recomputed per row, though it does not change
                    ' between rows.
                    Dim W_NEN As Date = CDate(pﾈﾝﾄﾞ)
                    ' Called once per row with 保険者マスタ, OLDHCD and a condition built by appending
                    ' the row's insurer number without quotes.
                    Dim W_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & w_Reader("tb1_保険者番号"))
                    ' A result of "0" is handled exactly like an empty result.
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    ' A non-empty looked-up value replaces the insurer number in the output;
                    ' otherwise the row's own tb1 insurer number is used.
                    Dim O_HCD As String = If(W_HCD <> "", W_HCD, w_Reader("tb1_保険者番号"))

                    ' Each line starts with three key fields. The first is the two-digit year of
                    ' W_NEN (a date in 2019 gives 19). The second is the prefecture number padded
                    ' to two digits (1 gives 01). The third is the insurer number padded to at
                    ' least three digits (5 gives 005, while 1234 stays 1234).
                    wk = ""
                    '年度
                    wk &= Val(W_NEN.ToString("yy")).ToString("00")

                    '都道府県番号
                    wk &= "," & Val(w_Reader("tb1_都道府県番号")).ToString("00")

                    '保険者番号
                    wk &= "," & Val(O_HCD).ToString("000")

                    ' Block of 33 fields for suffix 01: the text field, then ten tb1 values
                    ' H091–H100, then tb2 H112/H115/H118, tb3 H172/H175/H178, tb2 H131–H140, tb2
                    ' H152/H155/H158 and tb3 H192/H195/H198. The text field is written inside
                    ' double quotes when non-empty, and as an empty field otherwise.
                    wk &= "," & If(w_Reader("tb1_H01001") <> "", """" & w_Reader("tb1_H01001") & """", "")
                    ' Every numeric field goes through Val. Empty or non-numeric text therefore
                    ' writes 0, and a leading number is kept: "12abc" writes 12.
                    wk &= "," & Val(w_Reader("tb1_H09101"))
                    wk &= "," & Val(w_Reader("tb1_H09201"))
                    wk &= "," & Val(w_Reader("tb1_H09301"))
                    wk &= "," & Val(w_Reader("tb1_H09401"))
                    wk &= "," & Val(w_Reader("tb1_H09501"))
                    wk &= "," & Val(w_Reader("tb1_H09601"))
                    wk &= "," & Val(w_Reader("tb1_H09701"))
                    wk &= "," & Val(w_Reader("tb1_H09801"))
                    wk &= "," & Val(w_Reader("tb1_H09901"))
                    wk &= "," & Val(w_Reader("tb1_H10001"))
                    wk &= "," & Val(w_Reader("tb2_H11201"))
                    wk &= "," & Val(w_Reader("tb2_H11501"))
                    wk &= "," & Val(w_Reader("tb2_H11801"))
                    ' In the output, the tb3 17x columns sit between tb2 11x and tb2 13x, an order
                    ' that differs from the SELECT list.
                    wk &= "," & Val(w_Reader("tb3_H17201"))
                    wk &= "," & Val(w_Reader("tb3_H17501"))
                    wk &= "," & Val(w_Reader("tb3_H17801"))
                    wk &= "," & Val(w_Reader("tb2_H13101"))
                    wk &= "," & Val(w_Reader("tb2_H13201"))
                    wk &= "," & Val(w_Reader("tb2_H13301"))
                    wk &= "," & Val(w_Reader("tb2_H13401"))
                    wk &= "," & Val(w_Reader("tb2_H13501"))
                    wk &= "," & Val(w_Reader("tb2_H13601"))
                    wk &= "," & Val(w_Reader("tb2_H13701"))
                    wk &= "," & Val(w_Reader("tb2_H13801"))
                    wk &= "," & Val(w_Reader("tb2_H13901"))
                    wk &= "," & Val(w_Reader("tb2_H14001"))
                    wk &= "," & Val(w_Reader("tb2_H15201"))
                    wk &= "," & Val(w_Reader("tb2_H15501"))
                    wk &= "," & Val(w_Reader("tb2_H15801"))
                    wk &= "," & Val(w_Reader("tb3_H19201"))
                    wk &= "," & Val(w_Reader("tb3_H19501"))
                    wk &= "," & Val(w_Reader("tb3_H19801"))
                    ' Same 33-field layout repeated for suffix 02.
                    wk &= "," & If(w_Reader("tb1_H01002") <> "", """" & w_Reader("tb1_H01002") & """", "")
                    wk &= "," & Val(w_Reader("tb1_H09102"))
                    wk &= "," & Val(w_Reader("tb1_H09202"))
                    wk &= "," & Val(w_Reader("tb1_H09302"))
                    wk &= "," & Val(w_Reader("tb1_H09402"))
                    wk &= "," & Val(w_Reader("tb1_H09502"))
                    wk &= "," & Val(w_Reader("tb1_H09602"))
                    wk &= "," & Val(w_Reader("tb1_H09702"))
                    wk &= "," & Val(w_Reader("tb1_H09802"))
                    wk &= "," & Val(w_Reader("tb1_H09902"))
                    wk &= "," & Val(w_Reader("tb1_H10002"))
                    wk &= "," & Val(w_Reader("tb2_H11202"))
                    wk &= "," & Val(w_Reader("tb2_H11502"))
                    wk &= "," & Val(w_Reader("tb2_H11802"))
                    wk &= "," & Val(w_Reader("tb3_H17202"))
                    wk &= "," & Val(w_Reader("tb3_H17502"))
                    wk &= "," & Val(w_Reader("tb3_H17802"))
                    wk &= "," & Val(w_Reader("tb2_H13102"))
                    wk &= "," & Val(w_Reader("tb2_H13202"))
                    wk &= "," & Val(w_Reader("tb2_H13302"))
                    wk &= "," & Val(w_Reader("tb2_H13402"))
                    wk &= "," & Val(w_Reader("tb2_H13502"))
                    wk &= "," & Val(w_Reader("tb2_H13602"))
                    wk &= "," & Val(w_Reader("tb2_H13702"))
                    wk &= "," & Val(w_Reader("tb2_H13802"))
                    wk &= "," & Val(w_Reader("tb2_H13902"))
                    wk &= "," & Val(w_Reader("tb2_H14002"))
                    wk &= "," & Val(w_Reader("tb2_H15202"))
                    wk &= "," & Val(w_Reader("tb2_H15502"))
                    wk &= "," & Val(w_Reader("tb2_H15802"))
                    wk &= "," & Val(w_Reader("tb3_H19202"))
                    wk &= "," & Val(w_Reader("tb3_H19502"))
                    wk &= "," & Val(w_Reader("tb3_H19802"))
                    ' Same 33-field layout repeated for suffix 03.
                    wk &= "," & If(w_Reader("tb1_H01003") <> "", """" & w_Reader("tb1_H01003") & """", "")
                    wk &= "," & Val(w_Reader("tb1_H09103"))
                    wk &= "," & Val(w_Reader("tb1_H09203"))
                    wk &= "," & Val(w_Reader("tb1_H09303"))
                    wk &= "," & Val(w_Reader("tb1_H09403"))
                    wk &= "," & Val(w_Reader("tb1_H09503"))
                    wk &= "," & Val(w_Reader("tb1_H09603"))
                    wk &= "," & Val(w_Reader("tb1_H09703"))
                    wk &= "," & Val(w_Reader("tb1_H09803"))
                    wk &= "," & Val(w_Reader("tb1_H09903"))
                    wk &= "," & Val(w_Reader("tb1_H10003"))
                    wk &= "," & Val(w_Reader("tb2_H11203"))
                    wk &= "," & Val(w_Reader("tb2_H11503"))
                    wk &= "," & Val(w_Reader("tb2_H11803"))
                    wk &= "," & Val(w_Reader("tb3_H17203"))
                    wk &= "," & Val(w_Reader("tb3_H17503"))
                    wk &= "," & Val(w_Reader("tb3_H17803"))
                    wk &= "," & Val(w_Reader("tb2_H13103"))
                    wk &= "," & Val(w_Reader("tb2_H13203"))
                    wk &= "," & Val(w_Reader("tb2_H13303"))
                    wk &= "," & Val(w_Reader("tb2_H13403"))
                    wk &= "," & Val(w_Reader("tb2_H13503"))
                    wk &= "," & Val(w_Reader("tb2_H13603"))
                    wk &= "," & Val(w_Reader("tb2_H13703"))
                    wk &= "," & Val(w_Reader("tb2_H13803"))
                    wk &= "," & Val(w_Reader("tb2_H13903"))
                    wk &= "," & Val(w_Reader("tb2_H14003"))
                    wk &= "," & Val(w_Reader("tb2_H15203"))
                    wk &= "," & Val(w_Reader("tb2_H15503"))
                    wk &= "," & Val(w_Reader("tb2_H15803"))
                    wk &= "," & Val(w_Reader("tb3_H19203"))
                    wk &= "," & Val(w_Reader("tb3_H19503"))
                    wk &= "," & Val(w_Reader("tb3_H19803"))
                    ' Same layout for suffix 04; after these four blocks the line holds 3 + 4 × 33
                    ' = 135 fields.
                    wk &= "," & If(w_Reader("tb1_H01004") <> "", """" & w_Reader("tb1_H01004") & """", "")
                    wk &= "," & Val(w_Reader("tb1_H09104"))
                    wk &= "," & Val(w_Reader("tb1_H09204"))
                    wk &= "," & Val(w_Reader("tb1_H09304"))
                    wk &= "," & Val(w_Reader("tb1_H09404"))
                    wk &= "," & Val(w_Reader("tb1_H09504"))
                    wk &= "," & Val(w_Reader("tb1_H09604"))
                    wk &= "," & Val(w_Reader("tb1_H09704"))
                    wk &= "," & Val(w_Reader("tb1_H09804"))
                    wk &= "," & Val(w_Reader("tb1_H09904"))
                    wk &= "," & Val(w_Reader("tb1_H10004"))
                    wk &= "," & Val(w_Reader("tb2_H11204"))
                    wk &= "," & Val(w_Reader("tb2_H11504"))
                    wk &= "," & Val(w_Reader("tb2_H11804"))
                    wk &= "," & Val(w_Reader("tb3_H17204"))
                    wk &= "," & Val(w_Reader("tb3_H17504"))
                    wk &= "," & Val(w_Reader("tb3_H17804"))
                    wk &= "," & Val(w_Reader("tb2_H13104"))
                    wk &= "," & Val(w_Reader("tb2_H13204"))
                    wk &= "," & Val(w_Reader("tb2_H13304"))
                    wk &= "," & Val(w_Reader("tb2_H13404"))
                    wk &= "," & Val(w_Reader("tb2_H13504"))
                    wk &= "," & Val(w_Reader("tb2_H13604"))
                    wk &= "," & Val(w_Reader("tb2_H13704"))
                    wk &= "," & Val(w_Reader("tb2_H13804"))
                    wk &= "," & Val(w_Reader("tb2_H13904"))
                    wk &= "," & Val(w_Reader("tb2_H14004"))
                    wk &= "," & Val(w_Reader("tb2_H15204"))
                    wk &= "," & Val(w_Reader("tb2_H15504"))
                    wk &= "," & Val(w_Reader("tb2_H15804"))
                    wk &= "," & Val(w_Reader("tb3_H19204"))
                    wk &= "," & Val(w_Reader("tb3_H19504"))
                    wk &= "," & Val(w_Reader("tb3_H19804"))
                    ' The final block uses the I-suffixed columns in the same order but without a
                    ' text field, adding 32 fields for 167 fields per line.
                    wk &= "," & Val(w_Reader("tb1_H091I"))
                    wk &= "," & Val(w_Reader("tb1_H092I"))
                    wk &= "," & Val(w_Reader("tb1_H093I"))
                    wk &= "," & Val(w_Reader("tb1_H094I"))
                    wk &= "," & Val(w_Reader("tb1_H095I"))
                    wk &= "," & Val(w_Reader("tb1_H096I"))
                    wk &= "," & Val(w_Reader("tb1_H097I"))
                    wk &= "," & Val(w_Reader("tb1_H098I"))
                    wk &= "," & Val(w_Reader("tb1_H099I"))
                    wk &= "," & Val(w_Reader("tb1_H100I"))
                    wk &= "," & Val(w_Reader("tb2_H112I"))
                    wk &= "," & Val(w_Reader("tb2_H115I"))
                    wk &= "," & Val(w_Reader("tb2_H118I"))
                    wk &= "," & Val(w_Reader("tb3_H172I"))
                    wk &= "," & Val(w_Reader("tb3_H175I"))
                    wk &= "," & Val(w_Reader("tb3_H178I"))
                    wk &= "," & Val(w_Reader("tb2_H131I"))
                    wk &= "," & Val(w_Reader("tb2_H132I"))
                    wk &= "," & Val(w_Reader("tb2_H133I"))
                    wk &= "," & Val(w_Reader("tb2_H134I"))
                    wk &= "," & Val(w_Reader("tb2_H135I"))
                    wk &= "," & Val(w_Reader("tb2_H136I"))
                    wk &= "," & Val(w_Reader("tb2_H137I"))
                    wk &= "," & Val(w_Reader("tb2_H138I"))
                    wk &= "," & Val(w_Reader("tb2_H139I"))
                    wk &= "," & Val(w_Reader("tb2_H140I"))
                    wk &= "," & Val(w_Reader("tb2_H152I"))
                    wk &= "," & Val(w_Reader("tb2_H155I"))
                    wk &= "," & Val(w_Reader("tb2_H158I"))
                    wk &= "," & Val(w_Reader("tb3_H192I"))
                    wk &= "," & Val(w_Reader("tb3_H195I"))
                    wk &= "," & Val(w_Reader("tb3_H198I"))


                    ' The assembled line is passed through CNM_CUT before it is written, and each
                    ' call ends the line with the writer's newline.
                    sw.WriteLine(CNM_CUT(wk))
                    ' Counts only lines actually written, so a failure partway through leaves the
                    ' count of completed lines.
                    OUTCNT += 1
                Loop
            End If

            ' Closing here flushes the file before success is recorded. Clearing sw_Open then
            ' keeps Finally from closing the writer a second time.
            sw.Close()
            sw_Open = False
            RTN = True


        Catch ex As Exception
            ' Any error becomes a new Exception whose message starts with the method name, with
            ' the original kept as InnerException. Callers therefore see failures as exceptions,
            ' never as a False return.
            Throw New Exception("基FD022F4国 " & ex.Message, ex)
        Finally
            ' Only reached with the writer still open when an exception interrupted the query or
            ' the loop; closing it first lets the file be deleted below.
            If sw_Open Then
                sw.Close()
            End If
            ' With no lines written, whether from no matching rows or a failure before the first
            ' line, the file is removed so no empty file is left. And evaluates both operands, so
            ' File.Exists runs on every call.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                ' Otherwise the lines written are added to the running total CHKCNT, including a
                ' partial count when the loop failed midway. CHKCNT is never reset in this method.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and the delete-or-count
            ' decision made.
            If w_Reader IsNot Nothing Then
                w_Reader.Dispose()
            End If
        End Try

        ' Always True when reached, because every failure inside Try is rethrown; a run with zero
        ' matching rows also returns True.
        Return RTN
    End Function


    '■■■最終行■■■
End Class
