' Writes a comma-separated text file of per-insurer figures for one year and one prefecture, read
' through a single joined query over three form tables plus a selection table. 基FD022F4続国 builds
' the SQL, opens the output file, then streams reader rows into lines whose column order differs
' from the select list. It maps each insurer number to an older number from the insurer master
' when one exists. It relies on class members seen only by use: DBC runs the query, Refer looks up
' the master, CNM_CUT processes each line, and OUTCNT and CHKCNT carry the row counts. An export
' that yields no rows leaves no file behind.
Option Explicit On

Imports CHKIB.COMMON
Imports CHKIB.ModuleCHK
Imports System.Data.SqlClient
Imports CHKIB.Functions
Imports System.Linq
Imports System.Web

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True after writing the file, including when no row matched, in which case the file
    ''' is deleted. Any failure inside the Try is rethrown wrapped with the method name. pPATH is
    ''' overwritten, not appended. pﾈﾝﾄﾞ is used both as a quoted SQL literal and, per row, as a
    ''' Date, so it must be text the runtime can convert to a date. pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ passes through
    ''' Val, so text that does not start with digits filters on prefecture 0.
    ''' </summary>
    Public Function 基FD022F4続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' *** 国保 *** 基 合計 ***
        ' FD022F4
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SSQL As String = ""
        ' WW holds one output line and is reset at the start of each row.
        Dim WW As String = ""
        Dim bSTART As Boolean = False

        ' Every column gets a tb1_/tb2_/tb3_ alias so the reader can fetch it by a unique name.
        ' The output loop looks values up by these exact alias strings, so renaming one here means
        ' renaming its READER lookup too.
        SSQL = "select "
        ' Of the key columns only tb1_都道府県番号 and tb1_保険者番号 are read back below. The year written
        ' to the file comes from the parameter, not from this column.
        SSQL &= " tb1.年度 As tb1_年度"
        SSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' For each suffix 01 to 04, tb1 gives one text column H010nn followed by ten numeric
        ' columns H091nn to H100nn. The I-suffixed columns at the end form a fifth group with no
        ' text column.
        SSQL &= ",tb1.H01001 As tb1_H01001"
        SSQL &= ",tb1.H09101 As tb1_H09101"
        SSQL &= ",tb1.H09201 As tb1_H09201"
        SSQL &= ",tb1.H09301 As tb1_H09301"
        SSQL &= ",tb1.H09401 As tb1_H09401"
        SSQL &= ",tb1.H09501 As tb1_H09501"
        SSQL &= ",tb1.H09601 As tb1_H09601"
        SSQL &= ",tb1.H09701 As tb1_H09701"
        SSQL &= ",tb1.H09801 As tb1_H09801"
        SSQL &= ",tb1.H09901 As tb1_H09901"
        SSQL &= ",tb1.H10001 As tb1_H10001"
        SSQL &= ",tb1.H01002 As tb1_H01002"
        SSQL &= ",tb1.H09102 As tb1_H09102"
        SSQL &= ",tb1.H09202 As tb1_H09202"
        SSQL &= ",tb1.H09302 As tb1_H09302"
        SSQL &= ",tb1.H09402 As tb1_H09402"
        SSQL &= ",tb1.H09502 As tb1_H09502"
        SSQL &= ",tb1.H09602 As tb1_H09602"
        SSQL &= ",tb1.H09702 As tb1_H09702"
        SSQL &= ",tb1.H09802 As tb1_H09802"
        SSQL &= ",tb1.H09902 As tb1_H09902"
        SSQL &= ",tb1.H10002 As tb1_H10002"
        SSQL &= ",tb1.H01003 As tb1_H01003"
        SSQL &= ",tb1.H09103 As tb1_H09103"
        SSQL &= ",tb1.H09203 As tb1_H09203"
        SSQL &= ",tb1.H09303 As tb1_H09303"
        SSQL &= ",tb1.H09403 As tb1_H09403"
        SSQL &= ",tb1.H09503 As tb1_H09503"
        SSQL &= ",tb1.H09603 As tb1_H09603"
        SSQL &= ",tb1.H09703 As tb1_H09703"
        SSQL &= ",tb1.H09803 As tb1_H09803"
        SSQL &= ",tb1.H09903 As tb1_H09903"
        SSQL &= ",tb1.H10003 As tb1_H10003"
        SSQL &= ",tb1.H01004 As tb1_H01004"
        SSQL &= ",tb1.H09104 As tb1_H09104"
        SSQL &= ",tb1.H09204 As tb1_H09204"
        SSQL &= ",tb1.H09304 As tb1_H09304"
        SSQL &= ",tb1.H09404 As tb1_H09404"
        SSQL &= ",tb1.H09504 As tb1_H09504"
        SSQL &= ",tb1.H09604 As tb1_H09604"
        SSQL &= ",tb1.H09704 As tb1_H09704"
        SSQL &= ",tb1.H09804 As tb1_H09804"
        SSQL &= ",tb1.H09904 As tb1_H09904"
        SSQL &= ",tb1.H10004 As tb1_H10004"
        SSQL &= ",tb1.H091I As tb1_H091I"
        SSQL &= ",tb1.H092I As tb1_H092I"
        SSQL &= ",tb1.H093I As tb1_H093I"
        SSQL &= ",tb1.H094I As tb1_H094I"
        SSQL &= ",tb1.H095I As tb1_H095I"
        SSQL &= ",tb1.H096I As tb1_H096I"
        SSQL &= ",tb1.H097I As tb1_H097I"
        SSQL &= ",tb1.H098I As tb1_H098I"
        SSQL &= ",tb1.H099I As tb1_H099I"
        SSQL &= ",tb1.H100I As tb1_H100I"

        SSQL &= ",tb2.H11201 As tb2_H11201"
        SSQL &= ",tb2.H11501 As tb2_H11501"
        SSQL &= ",tb2.H11801 As tb2_H11801"
        SSQL &= ",tb2.H13101 As tb2_H13101"
        SSQL &= ",tb2.H13201 As tb2_H13201"
        SSQL &= ",tb2.H13301 As tb2_H13301"
        SSQL &= ",tb2.H13401 As tb2_H13401"
        SSQL &= ",tb2.H13501 As tb2_H13501"
        SSQL &= ",tb2.H13601 As tb2_H13601"
        SSQL &= ",tb2.H13701 As tb2_H13701"
        SSQL &= ",tb2.H13801 As tb2_H13801"
        SSQL &= ",tb2.H13901 As tb2_H13901"
        SSQL &= ",tb2.H14001 As tb2_H14001"
        SSQL &= ",tb2.H15201 As tb2_H15201"
        SSQL &= ",tb2.H15501 As tb2_H15501"
        SSQL &= ",tb2.H15801 As tb2_H15801"
        SSQL &= ",tb2.H11202 As tb2_H11202"
        SSQL &= ",tb2.H11502 As tb2_H11502"
        SSQL &= ",tb2.H11802 As tb2_H11802"
        SSQL &= ",tb2.H13102 As tb2_H13102"
        SSQL &= ",tb2.H13202 As tb2_H13202"
        SSQL &= ",tb2.H13302 As tb2_H13302"
        SSQL &= ",tb2.H13402 As tb2_H13402"
        SSQL &= ",tb2.H13502 As tb2_H13502"
        SSQL &= ",tb2.H13602 As tb2_H13602"
        SSQL &= ",tb2.H13702 As tb2_H13702"
        SSQL &= ",tb2.H13802 As tb2_H13802"
        SSQL &= ",tb2.H13902 As tb2_H13902"
        SSQL &= ",tb2.H14002 As tb2_H14002"
        SSQL &= ",tb2.H15202 As tb2_H15202"
        SSQL &= ",tb2.H15502 As tb2_H15502"
        SSQL &= ",tb2.H15802 As tb2_H15802"
        SSQL &= ",tb2.H11203 As tb2_H11203"
        SSQL &= ",tb2.H11503 As tb2_H11503"
        SSQL &= ",tb2.H11803 As tb2_H11803"
        SSQL &= ",tb2.H13103 As tb2_H13103"
        SSQL &= ",tb2.H13203 As tb2_H13203"
        SSQL &= ",tb2.H13303 As tb2_H13303"
        SSQL &= ",tb2.H13403 As tb2_H13403"
        SSQL &= ",tb2.H13503 As tb2_H13503"
        SSQL &= ",tb2.H13603 As tb2_H13603"
        SSQL &= ",tb2.H13703 As tb2_H13703"
        SSQL &= ",tb2.H13803 As tb2_H13803"
        SSQL &= ",tb2.H13903 As tb2_H13903"
        SSQL &= ",tb2.H14003 As tb2_H14003"
        SSQL &= ",tb2.H15203 As tb2_H15203"
        SSQL &= ",tb2.H15503 As tb2_H15503"
        SSQL &= ",tb2.H15803 As tb2_H15803"
        SSQL &= ",tb2.H11204 As tb2_H11204"
        SSQL &= ",tb2.H11504 As tb2_H11504"
        SSQL &= ",tb2.H11804 As tb2_H11804"
        SSQL &= ",tb2.H13104 As tb2_H13104"
        SSQL &= ",tb2.H13204 As tb2_H13204"
        SSQL &= ",tb2.H13304 As tb2_H13304"
        SSQL &= ",tb2.H13404 As tb2_H13404"
        SSQL &= ",tb2.H13504 As tb2_H13504"
        SSQL &= ",tb2.H13604 As tb2_H13604"
        SSQL &= ",tb2.H13704 As tb2_H13704"
        SSQL &= ",tb2.H13804 As tb2_H13804"
        SSQL &= ",tb2.H13904 As tb2_H13904"
        SSQL &= ",tb2.H14004 As tb2_H14004"
        SSQL &= ",tb2.H15204 As tb2_H15204"
        SSQL &= ",tb2.H15504 As tb2_H15504"
        SSQL &= ",tb2.H15804 As tb2_H15804"
        SSQL &= ",tb2.H112I As tb2_H112I"
        SSQL &= ",tb2.H115I As tb2_H115I"
        SSQL &= ",tb2.H118I As tb2_H118I"
        SSQL &= ",tb2.H131I As tb2_H131I"
        SSQL &= ",tb2.H132I As tb2_H132I"
        SSQL &= ",tb2.H133I As tb2_H133I"
        SSQL &= ",tb2.H134I As tb2_H134I"
        SSQL &= ",tb2.H135I As tb2_H135I"
        SSQL &= ",tb2.H136I As tb2_H136I"
        SSQL &= ",tb2.H137I As tb2_H137I"
        SSQL &= ",tb2.H138I As tb2_H138I"
        SSQL &= ",tb2.H139I As tb2_H139I"
        SSQL &= ",tb2.H140I As tb2_H140I"
        SSQL &= ",tb2.H152I As tb2_H152I"
        SSQL &= ",tb2.H155I As tb2_H155I"
        SSQL &= ",tb2.H158I As tb2_H158I"

        ' tb3 contributes six numeric columns per group: H172, H175, H178, H192, H195 and H198.
        SSQL &= ",tb3.H17201 As tb3_H17201"
        SSQL &= ",tb3.H17501 As tb3_H17501"
        SSQL &= ",tb3.H17801 As tb3_H17801"
        SSQL &= ",tb3.H19201 As tb3_H19201"
        SSQL &= ",tb3.H19501 As tb3_H19501"
        SSQL &= ",tb3.H19801 As tb3_H19801"
        SSQL &= ",tb3.H17202 As tb3_H17202"
        SSQL &= ",tb3.H17502 As tb3_H17502"
        SSQL &= ",tb3.H17802 As tb3_H17802"
        SSQL &= ",tb3.H19202 As tb3_H19202"
        SSQL &= ",tb3.H19502 As tb3_H19502"
        SSQL &= ",tb3.H19802 As tb3_H19802"
        SSQL &= ",tb3.H17203 As tb3_H17203"
        SSQL &= ",tb3.H17503 As tb3_H17503"
        SSQL &= ",tb3.H17803 As tb3_H17803"
        SSQL &= ",tb3.H19203 As tb3_H19203"
        SSQL &= ",tb3.H19503 As tb3_H19503"
        SSQL &= ",tb3.H19803 As tb3_H19803"
        SSQL &= ",tb3.H17204 As tb3_H17204"
        SSQL &= ",tb3.H17504 As tb3_H17504"
        SSQL &= ",tb3.H17804 As tb3_H17804"
        SSQL &= ",tb3.H19204 As tb3_H19204"
        SSQL &= ",tb3.H19504 As tb3_H19504"
        SSQL &= ",tb3.H19804 As tb3_H19804"
        SSQL &= ",tb3.H172I As tb3_H172I"
        SSQL &= ",tb3.H175I As tb3_H175I"
        SSQL &= ",tb3.H178I As tb3_H178I"
        SSQL &= ",tb3.H192I As tb3_H192I"
        SSQL &= ",tb3.H195I As tb3_H195I"
        SSQL &= ",tb3.H198I As tb3_H198I"

        ' The three form tables are inner-joined on year, prefecture and insurer number, so an
        ' insurer missing from any one of them produces no line.
        SSQL &= " from 様式22HF4N As tb1 "
        SSQL &= " inner join 様式22HF42N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SSQL &= " inner join 様式22HF43N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' The selection table is joined on year and insurer code only, not prefecture. If an
        ' insurer matched more than one tb4 row for the year, its line would be written once per
        ' match.
        SSQL &= " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"

        ' The year is inlined as a quoted literal with any single quote doubled. The prefecture
        ' goes through Val and is inlined as a bare number, so "13" gives 13 and "" gives 0. Only
        ' division K rows with 集計SEL01 = 1 are kept, and insurer number 0 is excluded.
        SSQL &= "  where" & " " _
      & " tb4.DIV='K' " & " " _
      & " and " & " " _
      & " tb4.集計SEL01=1 " & " " _
      & " and " & " " _
      & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & " " _
      & " and " & " " _
      & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
      & " and " & " " _
      & " tb1.保険者番号<>0 "


        ' Sorting by year, prefecture and insurer number fixes the order of lines in the file.
        SSQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        ' SJISで書き出し(国保は都道府県での絞込をするため、都道府県ごとに書込)
        '書込先の作成
        Dim FL = New System.IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))
        ' FL is opened before the Try, so a failure to create the file escapes unwrapped and none
        ' of the Finally cleanup runs. bSTART marks FL as opened but not yet closed, so Finally
        ' closes it only on the error path.
        bSTART = True

        Try
            ' OUTCNT is a class-level counter that Finally reads after the loop. It must be reset
            ' here, before any row is counted, or a count from an earlier call would skew the
            ' empty-file check.
            OUTCNT = 0
            ' DBC.ExecuteSql2 returns an ODBC reader, and rows are consumed one at a time as lines
            ' are written.
            READER = DBC.ExecuteSql2(SSQL)
            If READER.HasRows Then
                While READER.Read
                    ' pﾈﾝﾄﾞ is converted to a Date on every row, and only its two-digit year is
                    ' used below. A value that cannot be read as a date throws here and is wrapped
                    ' by the Catch.
                    Dim YY As Date = pﾈﾝﾄﾞ
                    ' Looks up OLDHCD in the insurer master for this row's insurer number. A
                    ' result of "0" is treated as having no old number.
                    Dim W保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If W保険者番号 = "0" Then
                        W保険者番号 = ""
                    End If
                    ' The old number wins when present; otherwise the current insurer number is
                    ' used. For example, insurer 12 with OLDHCD "0" outputs 12, while OLDHCD "305"
                    ' outputs 305.
                    Dim W出力保険者番号 As String = If(W保険者番号 <> "", W保険者番号, READER("tb1_保険者番号"))

                    ' テキスト出力
                    WW = ""
                    ' The year is written as two digits. For a date in 2023, ToString("yy") gives
                    ' "23", Val gives 23 and "00" formats it back to "23"; 2005 gives "05".
                    ' Prefecture uses "00" and insurer "000"; these pad but never truncate, so
                    ' insurer 7 becomes 007 and 1234 stays 1234.
                    WW &= Val(YY.ToString("yy")).ToString("00")
                    WW &= "," & Val(READER("tb1_都道府県番号")).ToString("00")
                    WW &= "," & Val(W出力保険者番号).ToString("000")
                    ' Text columns are the only quoted fields. A non-empty value is wrapped in
                    ' double quotes with inner quotes doubled, so ab"c becomes "ab""c". An empty
                    ' value leaves an empty field between the commas.
                    WW &= "," & If(READER("tb1_H01001") <> "", """" & READER("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    ' Numeric fields go through Val, which reads leading digits and gives 0 when
                    ' there are none, so a non-numeric value is written as 0. The Double result is
                    ' appended with default string conversion.
                    WW &= "," & Val(READER("tb1_H09101"))
                    WW &= "," & Val(READER("tb1_H09201"))
                    WW &= "," & Val(READER("tb1_H09301"))
                    WW &= "," & Val(READER("tb1_H09401"))
                    WW &= "," & Val(READER("tb1_H09501"))
                    WW &= "," & Val(READER("tb1_H09601"))
                    WW &= "," & Val(READER("tb1_H09701"))
                    WW &= "," & Val(READER("tb1_H09801"))
                    WW &= "," & Val(READER("tb1_H09901"))
                    WW &= "," & Val(READER("tb1_H10001"))
                    ' Output order differs from the select list. After the ten tb1 numbers come
                    ' tb2 H112/H115/H118, then tb3 H172/H175/H178, then tb2 H131 to H140 and
                    ' H152/H155/H158, then tb3 H192/H195/H198. That gives 33 fields per group,
                    ' counting the text field.
                    WW &= "," & Val(READER("tb2_H11201"))
                    WW &= "," & Val(READER("tb2_H11501"))
                    WW &= "," & Val(READER("tb2_H11801"))
                    WW &= "," & Val(READER("tb3_H17201"))
                    WW &= "," & Val(READER("tb3_H17501"))
                    WW &= "," & Val(READER("tb3_H17801"))
                    WW &= "," & Val(READER("tb2_H13101"))
                    WW &= "," & Val(READER("tb2_H13201"))
                    WW &= "," & Val(READER("tb2_H13301"))
                    WW &= "," & Val(READER("tb2_H13401"))
                    WW &= "," & Val(READER("tb2_H13501"))
                    WW &= "," & Val(READER("tb2_H13601"))
                    WW &= "," & Val(READER("tb2_H13701"))
                    WW &= "," & Val(READER("tb2_H13801"))
                    WW &= "," & Val(READER("tb2_H13901"))
                    WW &= "," & Val(READER("tb2_H14001"))
                    WW &= "," & Val(READER("tb2_H15201"))
                    WW &= "," & Val(READER("tb2_H15501"))
                    WW &= "," & Val(READER("tb2_H15801"))
                    WW &= "," & Val(READER("tb3_H19201"))
                    WW &= "," & Val(READER("tb3_H19501"))
                    WW &= "," & Val(READER("tb3_H19801"))
                    ' Second group, suffix 02, in the same layout as the first.
                    WW &= "," & If(READER("tb1_H01002") <> "", """" & READER("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    WW &= "," & Val(READER("tb1_H09102"))
                    WW &= "," & Val(READER("tb1_H09202"))
                    WW &= "," & Val(READER("tb1_H09302"))
                    WW &= "," & Val(READER("tb1_H09402"))
                    WW &= "," & Val(READER("tb1_H09502"))
                    WW &= "," & Val(READER("tb1_H09602"))
                    WW &= "," & Val(READER("tb1_H09702"))
                    WW &= "," & Val(READER("tb1_H09802"))
                    WW &= "," & Val(READER("tb1_H09902"))
                    WW &= "," & Val(READER("tb1_H10002"))
                    WW &= "," & Val(READER("tb2_H11202"))
                    WW &= "," & Val(READER("tb2_H11502"))
                    WW &= "," & Val(READER("tb2_H11802"))
                    WW &= "," & Val(READER("tb3_H17202"))
                    WW &= "," & Val(READER("tb3_H17502"))
                    WW &= "," & Val(READER("tb3_H17802"))
                    WW &= "," & Val(READER("tb2_H13102"))
                    WW &= "," & Val(READER("tb2_H13202"))
                    WW &= "," & Val(READER("tb2_H13302"))
                    WW &= "," & Val(READER("tb2_H13402"))
                    WW &= "," & Val(READER("tb2_H13502"))
                    WW &= "," & Val(READER("tb2_H13602"))
                    WW &= "," & Val(READER("tb2_H13702"))
                    WW &= "," & Val(READER("tb2_H13802"))
                    WW &= "," & Val(READER("tb2_H13902"))
                    WW &= "," & Val(READER("tb2_H14002"))
                    WW &= "," & Val(READER("tb2_H15202"))
                    WW &= "," & Val(READER("tb2_H15502"))
                    WW &= "," & Val(READER("tb2_H15802"))
                    WW &= "," & Val(READER("tb3_H19202"))
                    WW &= "," & Val(READER("tb3_H19502"))
                    WW &= "," & Val(READER("tb3_H19802"))
                    ' Third group, suffix 03.
                    WW &= "," & If(READER("tb1_H01003") <> "", """" & READER("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    WW &= "," & Val(READER("tb1_H09103"))
                    WW &= "," & Val(READER("tb1_H09203"))
                    WW &= "," & Val(READER("tb1_H09303"))
                    WW &= "," & Val(READER("tb1_H09403"))
                    WW &= "," & Val(READER("tb1_H09503"))
                    WW &= "," & Val(READER("tb1_H09603"))
                    WW &= "," & Val(READER("tb1_H09703"))
                    WW &= "," & Val(READER("tb1_H09803"))
                    WW &= "," & Val(READER("tb1_H09903"))
                    WW &= "," & Val(READER("tb1_H10003"))
                    WW &= "," & Val(READER("tb2_H11203"))
                    WW &= "," & Val(READER("tb2_H11503"))
                    WW &= "," & Val(READER("tb2_H11803"))
                    WW &= "," & Val(READER("tb3_H17203"))
                    WW &= "," & Val(READER("tb3_H17503"))
                    WW &= "," & Val(READER("tb3_H17803"))
                    WW &= "," & Val(READER("tb2_H13103"))
                    WW &= "," & Val(READER("tb2_H13203"))
                    WW &= "," & Val(READER("tb2_H13303"))
                    WW &= "," & Val(READER("tb2_H13403"))
                    WW &= "," & Val(READER("tb2_H13503"))
                    WW &= "," & Val(READER("tb2_H13603"))
                    WW &= "," & Val(READER("tb2_H13703"))
                    WW &= "," & Val(READER("tb2_H13803"))
                    WW &= "," & Val(READER("tb2_H13903"))
                    WW &= "," & Val(READER("tb2_H14003"))
                    WW &= "," & Val(READER("tb2_H15203"))
                    WW &= "," & Val(READER("tb2_H15503"))
                    WW &= "," & Val(READER("tb2_H15803"))
                    WW &= "," & Val(READER("tb3_H19203"))
                    WW &= "," & Val(READER("tb3_H19503"))
                    WW &= "," & Val(READER("tb3_H19803"))
                    ' Fourth group, suffix 04.
                    WW &= "," & If(READER("tb1_H01004") <> "", """" & READER("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    WW &= "," & Val(READER("tb1_H09104"))
                    WW &= "," & Val(READER("tb1_H09204"))
                    WW &= "," & Val(READER("tb1_H09304"))
                    WW &= "," & Val(READER("tb1_H09404"))
                    WW &= "," & Val(READER("tb1_H09504"))
                    WW &= "," & Val(READER("tb1_H09604"))
                    WW &= "," & Val(READER("tb1_H09704"))
                    WW &= "," & Val(READER("tb1_H09804"))
                    WW &= "," & Val(READER("tb1_H09904"))
                    WW &= "," & Val(READER("tb1_H10004"))
                    WW &= "," & Val(READER("tb2_H11204"))
                    WW &= "," & Val(READER("tb2_H11504"))
                    WW &= "," & Val(READER("tb2_H11804"))
                    WW &= "," & Val(READER("tb3_H17204"))
                    WW &= "," & Val(READER("tb3_H17504"))
                    WW &= "," & Val(READER("tb3_H17804"))
                    WW &= "," & Val(READER("tb2_H13104"))
                    WW &= "," & Val(READER("tb2_H13204"))
                    WW &= "," & Val(READER("tb2_H13304"))
                    WW &= "," & Val(READER("tb2_H13404"))
                    WW &= "," & Val(READER("tb2_H13504"))
                    WW &= "," & Val(READER("tb2_H13604"))
                    WW &= "," & Val(READER("tb2_H13704"))
                    WW &= "," & Val(READER("tb2_H13804"))
                    WW &= "," & Val(READER("tb2_H13904"))
                    WW &= "," & Val(READER("tb2_H14004"))
                    WW &= "," & Val(READER("tb2_H15204"))
                    WW &= "," & Val(READER("tb2_H15504"))
                    WW &= "," & Val(READER("tb2_H15804"))
                    WW &= "," & Val(READER("tb3_H19204"))
                    WW &= "," & Val(READER("tb3_H19504"))
                    WW &= "," & Val(READER("tb3_H19804"))
                    WW &= "," & Val(READER("tb1_H091I"))
                    WW &= "," & Val(READER("tb1_H092I"))
                    WW &= "," & Val(READER("tb1_H093I"))
                    WW &= "," & Val(READER("tb1_H094I"))
                    WW &= "," & Val(READER("tb1_H095I"))
                    WW &= "," & Val(READER("tb1_H096I"))
                    WW &= "," & Val(READER("tb1_H097I"))
                    WW &= "," & Val(READER("tb1_H098I"))
                    WW &= "," & Val(READER("tb1_H099I"))
                    WW &= "," & Val(READER("tb1_H100I"))
                    WW &= "," & Val(READER("tb2_H112I"))
                    WW &= "," & Val(READER("tb2_H115I"))
                    WW &= "," & Val(READER("tb2_H118I"))
                    WW &= "," & Val(READER("tb3_H172I"))
                    WW &= "," & Val(READER("tb3_H175I"))
                    WW &= "," & Val(READER("tb3_H178I"))
                    WW &= "," & Val(READER("tb2_H131I"))
                    WW &= "," & Val(READER("tb2_H132I"))
                    WW &= "," & Val(READER("tb2_H133I"))
                    WW &= "," & Val(READER("tb2_H134I"))
                    WW &= "," & Val(READER("tb2_H135I"))
                    WW &= "," & Val(READER("tb2_H136I"))
                    WW &= "," & Val(READER("tb2_H137I"))
                    WW &= "," & Val(READER("tb2_H138I"))
                    WW &= "," & Val(READER("tb2_H139I"))
                    WW &= "," & Val(READER("tb2_H140I"))
                    WW &= "," & Val(READER("tb2_H152I"))
                    WW &= "," & Val(READER("tb2_H155I"))
                    WW &= "," & Val(READER("tb2_H158I"))
                    WW &= "," & Val(READER("tb3_H192I"))
                    WW &= "," & Val(READER("tb3_H195I"))
                    WW &= "," & Val(READER("tb3_H198I"))
                    ' Each line passes through CNM_CUT before it is written. OUTCNT counts written
                    ' lines for the empty-file check and the CHKCNT total in Finally.
                    FL.WriteLine(CNM_CUT(WW))
                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the file before returning. Clearing bSTART stops Finally from
            ' closing it a second time.
            FL.Close()
            bSTART = False
            ' Finally still runs after this Return, so the file can still be deleted when no line
            ' was written.
            Return True
        Catch ex As Exception
            ' The caught exception is kept as the inner exception, and the message gains the
            ' method name as a prefix.
            Throw New Exception("基FD022F4続国 " & ex.Message, ex)
        Finally
            ' bSTART is still True here only when an exception left FL open.
            If bSTART Then
                FL.Close()
            End If
            ' 空ファイルは削除
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                ' With zero lines written, the file is removed, so the caller finds no file for an
                ' empty export even though True was returned.
                System.IO.File.Delete(pPATH)
            Else
                ' This branch also runs on failure. If lines were written before an error, the
                ' partial file stays and its count is still added to the class-level CHKCNT total.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, whether the query succeeded or not. It stays Nothing if
            ' ExecuteSql2 threw.
            If READER IsNot Nothing Then
                READER.Dispose()
            End If
        End Try

    End Function

End Class
