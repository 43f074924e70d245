' Exports one comma-separated line per insurer for a given year and prefecture, drawn from three
' per-insurer tables (様式24HF01, 様式24HF012, 様式24HF013) joined on year, prefecture and insurer
' number, and limited by the selection table 県集計保険者. The method builds one SQL string, runs it
' through DBC.ExecuteSql2, and for each row looks up the insurer's former number with Refer on
' 保険者マスタ before formatting the line. Each line passes through CNM_CUT and is written to pPATH in
' code page 932, and OUTCNT counts the lines. The Finally block links the run to the shared
' counters: an output file with no lines is deleted, otherwise OUTCNT is added to CHKCNT, which is
' why OUTCNT is reset to zero at the start of every call.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes the export for year pﾈﾝﾄﾞ and prefecture pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ to pPATH and returns True
    ''' once all rows are written and the file is closed. Every failure leaves by an exception:
    ''' errors inside the Try are rethrown, and an error opening the file is thrown before the Try.
    ''' The False assigned before the Try therefore never reaches a caller. pﾈﾝﾄﾞ is used twice: as
    ''' a quoted SQL literal, and as a Date when the two-digit year field is formatted, so it must
    ''' also parse as a date.
    ''' </summary>
    Public Function 基FD024F1国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        '**************************************************
        '処理概要：基FD024F1国リスト作成
        '引数　　：FD024F1国のパス,年度
        '戻り値　：True:作成OK
        'ログ　　：2018/08
        '**************************************************

        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        ' Holds the full SQL text, built by appending one select column per statement.
        Dim WS As String = ""
        ' Holds one output line. It is cleared and rebuilt for every row the reader returns.
        Dim PRINT_DATA1 As String = ""
        ' Created before the Try, so the Finally block can rely on it being non-Nothing whenever
        ' CloseFlg is True.
        Dim streamWriter As StreamWriter = Nothing

        ' Is True while the writer is open and not yet closed on the success path. It lets Finally
        ' close the file after an exception without closing it a second time after a normal close.
        Dim CloseFlg As Boolean = False

        ' Every column is aliased with its table prefix (tb1_, tb2_, tb3_) because all three
        ' tables share columns such as 年度 and 保険者番号. The rows are read by these alias names, so
        ' the order of the CSV is set by the PRINT_DATA1 sequence below, not by the order of this
        ' select list.
        WS = "select "
        ' These three key columns are selected, but only 都道府県番号 and 保険者番号 are read back. The year
        ' field of the output comes from pﾈﾝﾄﾞ instead.
        WS = WS & " tb1.年度 As tb1_年度"
        WS = WS & ",tb1.都道府県番号 As tb1_都道府県番号"
        WS = WS & ",tb1.保険者番号 As tb1_保険者番号"
        WS = WS & ",tb1.H01001 As tb1_H01001"
        WS = WS & ",tb1.H01101 As tb1_H01101"
        WS = WS & ",tb1.H01201 As tb1_H01201"
        WS = WS & ",tb1.H01301 As tb1_H01301"
        WS = WS & ",tb1.H01401 As tb1_H01401"
        WS = WS & ",tb1.H01501 As tb1_H01501"
        WS = WS & ",tb1.H01601 As tb1_H01601"
        WS = WS & ",tb1.H01701 As tb1_H01701"
        WS = WS & ",tb1.H01801 As tb1_H01801"
        WS = WS & ",tb1.H01901 As tb1_H01901"
        WS = WS & ",tb1.H02001 As tb1_H02001"
        WS = WS & ",tb1.H02201 As tb1_H02201"
        WS = WS & ",tb2.H02301 As tb2_H02301"
        WS = WS & ",tb2.H02401 As tb2_H02401"
        WS = WS & ",tb2.H02501 As tb2_H02501"
        WS = WS & ",tb2.H02601 As tb2_H02601"
        WS = WS & ",tb3.H03701 As tb3_H03701"
        WS = WS & ",tb3.H03801 As tb3_H03801"
        WS = WS & ",tb3.H03901 As tb3_H03901"
        WS = WS & ",tb3.H04001 As tb3_H04001"
        WS = WS & ",tb3.H09301 As tb3_H09301"
        WS = WS & ",tb3.H09401 As tb3_H09401"
        WS = WS & ",tb3.H09501 As tb3_H09501"
        WS = WS & ",tb3.H09601 As tb3_H09601"
        WS = WS & ",tb2.H05301 As tb2_H05301"
        WS = WS & ",tb2.H05401 As tb2_H05401"
        WS = WS & ",tb2.H05501 As tb2_H05501"
        WS = WS & ",tb2.H05601 As tb2_H05601"
        WS = WS & ",tb2.H05701 As tb2_H05701"
        WS = WS & ",tb2.H05801 As tb2_H05801"
        WS = WS & ",tb2.H05901 As tb2_H05901"
        WS = WS & ",tb2.H06001 As tb2_H06001"
        WS = WS & ",tb1.H04101 As tb1_H04101"
        WS = WS & ",tb2.H06301 As tb2_H06301"
        WS = WS & ",tb2.H06401 As tb2_H06401"
        WS = WS & ",tb2.H06501 As tb2_H06501"
        WS = WS & ",tb2.H06601 As tb2_H06601"
        WS = WS & ",tb3.H07701 As tb3_H07701"
        WS = WS & ",tb3.H07801 As tb3_H07801"
        WS = WS & ",tb3.H07901 As tb3_H07901"
        WS = WS & ",tb3.H08001 As tb3_H08001"
        WS = WS & ",tb3.H11301 As tb3_H11301"
        WS = WS & ",tb3.H11401 As tb3_H11401"
        WS = WS & ",tb3.H11501 As tb3_H11501"
        WS = WS & ",tb3.H11601 As tb3_H11601"
        ' This is the second group, with suffix 02. It has the same 45-column shape as the 01
        ' group: tb1 H010 to H022 (no H021), tb2 H023 to H026, tb3 H037 to H040 and H093 to H096,
        ' tb2 H053 to H060, tb1 H041, tb2 H063 to H066, and tb3 H077 to H080 and H113 to H116.
        WS = WS & ",tb1.H01002 As tb1_H01002"
        WS = WS & ",tb1.H01102 As tb1_H01102"
        WS = WS & ",tb1.H01202 As tb1_H01202"
        WS = WS & ",tb1.H01302 As tb1_H01302"
        WS = WS & ",tb1.H01402 As tb1_H01402"
        WS = WS & ",tb1.H01502 As tb1_H01502"
        WS = WS & ",tb1.H01602 As tb1_H01602"
        WS = WS & ",tb1.H01702 As tb1_H01702"
        WS = WS & ",tb1.H01802 As tb1_H01802"
        WS = WS & ",tb1.H01902 As tb1_H01902"
        WS = WS & ",tb1.H02002 As tb1_H02002"
        WS = WS & ",tb1.H02202 As tb1_H02202"
        WS = WS & ",tb2.H02302 As tb2_H02302"
        WS = WS & ",tb2.H02402 As tb2_H02402"
        WS = WS & ",tb2.H02502 As tb2_H02502"
        WS = WS & ",tb2.H02602 As tb2_H02602"
        WS = WS & ",tb3.H03702 As tb3_H03702"
        WS = WS & ",tb3.H03802 As tb3_H03802"
        WS = WS & ",tb3.H03902 As tb3_H03902"
        WS = WS & ",tb3.H04002 As tb3_H04002"
        WS = WS & ",tb3.H09302 As tb3_H09302"
        WS = WS & ",tb3.H09402 As tb3_H09402"
        WS = WS & ",tb3.H09502 As tb3_H09502"
        WS = WS & ",tb3.H09602 As tb3_H09602"
        WS = WS & ",tb2.H05302 As tb2_H05302"
        WS = WS & ",tb2.H05402 As tb2_H05402"
        WS = WS & ",tb2.H05502 As tb2_H05502"
        WS = WS & ",tb2.H05602 As tb2_H05602"
        WS = WS & ",tb2.H05702 As tb2_H05702"
        WS = WS & ",tb2.H05802 As tb2_H05802"
        WS = WS & ",tb2.H05902 As tb2_H05902"
        WS = WS & ",tb2.H06002 As tb2_H06002"
        WS = WS & ",tb1.H04102 As tb1_H04102"
        WS = WS & ",tb2.H06302 As tb2_H06302"
        WS = WS & ",tb2.H06402 As tb2_H06402"
        WS = WS & ",tb2.H06502 As tb2_H06502"
        WS = WS & ",tb2.H06602 As tb2_H06602"
        WS = WS & ",tb3.H07702 As tb3_H07702"
        WS = WS & ",tb3.H07802 As tb3_H07802"
        WS = WS & ",tb3.H07902 As tb3_H07902"
        WS = WS & ",tb3.H08002 As tb3_H08002"
        WS = WS & ",tb3.H11302 As tb3_H11302"
        WS = WS & ",tb3.H11402 As tb3_H11402"
        WS = WS & ",tb3.H11502 As tb3_H11502"
        WS = WS & ",tb3.H11602 As tb3_H11602"
        ' This is the third group, with suffix 03, in the same 45-column pattern as the 01 and 02
        ' groups.
        WS = WS & ",tb1.H01003 As tb1_H01003"
        WS = WS & ",tb1.H01103 As tb1_H01103"
        WS = WS & ",tb1.H01203 As tb1_H01203"
        WS = WS & ",tb1.H01303 As tb1_H01303"
        WS = WS & ",tb1.H01403 As tb1_H01403"
        WS = WS & ",tb1.H01503 As tb1_H01503"
        WS = WS & ",tb1.H01603 As tb1_H01603"
        WS = WS & ",tb1.H01703 As tb1_H01703"
        WS = WS & ",tb1.H01803 As tb1_H01803"
        WS = WS & ",tb1.H01903 As tb1_H01903"
        WS = WS & ",tb1.H02003 As tb1_H02003"
        WS = WS & ",tb1.H02203 As tb1_H02203"
        WS = WS & ",tb2.H02303 As tb2_H02303"
        WS = WS & ",tb2.H02403 As tb2_H02403"
        WS = WS & ",tb2.H02503 As tb2_H02503"
        WS = WS & ",tb2.H02603 As tb2_H02603"
        WS = WS & ",tb3.H03703 As tb3_H03703"
        WS = WS & ",tb3.H03803 As tb3_H03803"
        WS = WS & ",tb3.H03903 As tb3_H03903"
        WS = WS & ",tb3.H04003 As tb3_H04003"
        WS = WS & ",tb3.H09303 As tb3_H09303"
        WS = WS & ",tb3.H09403 As tb3_H09403"
        WS = WS & ",tb3.H09503 As tb3_H09503"
        WS = WS & ",tb3.H09603 As tb3_H09603"
        WS = WS & ",tb2.H05303 As tb2_H05303"
        WS = WS & ",tb2.H05403 As tb2_H05403"
        WS = WS & ",tb2.H05503 As tb2_H05503"
        WS = WS & ",tb2.H05603 As tb2_H05603"
        WS = WS & ",tb2.H05703 As tb2_H05703"
        WS = WS & ",tb2.H05803 As tb2_H05803"
        WS = WS & ",tb2.H05903 As tb2_H05903"
        WS = WS & ",tb2.H06003 As tb2_H06003"
        WS = WS & ",tb1.H04103 As tb1_H04103"
        WS = WS & ",tb2.H06303 As tb2_H06303"
        WS = WS & ",tb2.H06403 As tb2_H06403"
        WS = WS & ",tb2.H06503 As tb2_H06503"
        WS = WS & ",tb2.H06603 As tb2_H06603"
        WS = WS & ",tb3.H07703 As tb3_H07703"
        WS = WS & ",tb3.H07803 As tb3_H07803"
        WS = WS & ",tb3.H07903 As tb3_H07903"
        WS = WS & ",tb3.H08003 As tb3_H08003"
        WS = WS & ",tb3.H11303 As tb3_H11303"
        WS = WS & ",tb3.H11403 As tb3_H11403"
        WS = WS & ",tb3.H11503 As tb3_H11503"
        WS = WS & ",tb3.H11603 As tb3_H11603"
        ' This is the fourth and last numbered group, with suffix 04, again in the same 45-column
        ' pattern.
        WS = WS & ",tb1.H01004 As tb1_H01004"
        WS = WS & ",tb1.H01104 As tb1_H01104"
        WS = WS & ",tb1.H01204 As tb1_H01204"
        WS = WS & ",tb1.H01304 As tb1_H01304"
        WS = WS & ",tb1.H01404 As tb1_H01404"
        WS = WS & ",tb1.H01504 As tb1_H01504"
        WS = WS & ",tb1.H01604 As tb1_H01604"
        WS = WS & ",tb1.H01704 As tb1_H01704"
        WS = WS & ",tb1.H01804 As tb1_H01804"
        WS = WS & ",tb1.H01904 As tb1_H01904"
        WS = WS & ",tb1.H02004 As tb1_H02004"
        WS = WS & ",tb1.H02204 As tb1_H02204"
        WS = WS & ",tb2.H02304 As tb2_H02304"
        WS = WS & ",tb2.H02404 As tb2_H02404"
        WS = WS & ",tb2.H02504 As tb2_H02504"
        WS = WS & ",tb2.H02604 As tb2_H02604"
        WS = WS & ",tb3.H03704 As tb3_H03704"
        WS = WS & ",tb3.H03804 As tb3_H03804"
        WS = WS & ",tb3.H03904 As tb3_H03904"
        WS = WS & ",tb3.H04004 As tb3_H04004"
        WS = WS & ",tb3.H09304 As tb3_H09304"
        WS = WS & ",tb3.H09404 As tb3_H09404"
        WS = WS & ",tb3.H09504 As tb3_H09504"
        WS = WS & ",tb3.H09604 As tb3_H09604"
        WS = WS & ",tb2.H05304 As tb2_H05304"
        WS = WS & ",tb2.H05404 As tb2_H05404"
        WS = WS & ",tb2.H05504 As tb2_H05504"
        WS = WS & ",tb2.H05604 As tb2_H05604"
        WS = WS & ",tb2.H05704 As tb2_H05704"
        WS = WS & ",tb2.H05804 As tb2_H05804"
        WS = WS & ",tb2.H05904 As tb2_H05904"
        WS = WS & ",tb2.H06004 As tb2_H06004"
        WS = WS & ",tb1.H04104 As tb1_H04104"
        WS = WS & ",tb2.H06304 As tb2_H06304"
        WS = WS & ",tb2.H06404 As tb2_H06404"
        WS = WS & ",tb2.H06504 As tb2_H06504"
        WS = WS & ",tb2.H06604 As tb2_H06604"
        WS = WS & ",tb3.H07704 As tb3_H07704"
        WS = WS & ",tb3.H07804 As tb3_H07804"
        WS = WS & ",tb3.H07904 As tb3_H07904"
        WS = WS & ",tb3.H08004 As tb3_H08004"
        WS = WS & ",tb3.H11304 As tb3_H11304"
        WS = WS & ",tb3.H11404 As tb3_H11404"
        WS = WS & ",tb3.H11504 As tb3_H11504"
        WS = WS & ",tb3.H11604 As tb3_H11604"
        WS = WS & ",tb1.H011I As tb1_H011I"
        WS = WS & ",tb1.H012I As tb1_H012I"
        WS = WS & ",tb1.H013I As tb1_H013I"
        WS = WS & ",tb1.H014I As tb1_H014I"
        WS = WS & ",tb1.H015I As tb1_H015I"
        WS = WS & ",tb1.H016I As tb1_H016I"
        WS = WS & ",tb1.H017I As tb1_H017I"
        WS = WS & ",tb1.H018I As tb1_H018I"
        WS = WS & ",tb1.H019I As tb1_H019I"
        WS = WS & ",tb1.H020I As tb1_H020I"
        WS = WS & ",tb1.H022I As tb1_H022I"
        WS = WS & ",tb2.H023I As tb2_H023I"
        WS = WS & ",tb2.H024I As tb2_H024I"
        WS = WS & ",tb2.H025I As tb2_H025I"
        WS = WS & ",tb2.H026I As tb2_H026I"
        WS = WS & ",tb3.H037I As tb3_H037I"
        WS = WS & ",tb3.H038I As tb3_H038I"
        WS = WS & ",tb3.H039I As tb3_H039I"
        WS = WS & ",tb3.H040I As tb3_H040I"
        WS = WS & ",tb3.H093I As tb3_H093I"
        WS = WS & ",tb3.H094I As tb3_H094I"
        WS = WS & ",tb3.H095I As tb3_H095I"
        WS = WS & ",tb3.H096I As tb3_H096I"
        WS = WS & ",tb2.H053I As tb2_H053I"
        WS = WS & ",tb2.H054I As tb2_H054I"
        WS = WS & ",tb2.H055I As tb2_H055I"
        WS = WS & ",tb2.H056I As tb2_H056I"
        WS = WS & ",tb2.H057I As tb2_H057I"
        WS = WS & ",tb2.H058I As tb2_H058I"
        WS = WS & ",tb2.H059I As tb2_H059I"
        WS = WS & ",tb2.H060I As tb2_H060I"
        WS = WS & ",tb2.H063I As tb2_H063I"
        WS = WS & ",tb2.H064I As tb2_H064I"
        WS = WS & ",tb2.H065I As tb2_H065I"
        WS = WS & ",tb2.H066I As tb2_H066I"
        WS = WS & ",tb3.H077I As tb3_H077I"
        WS = WS & ",tb3.H078I As tb3_H078I"
        WS = WS & ",tb3.H079I As tb3_H079I"
        WS = WS & ",tb3.H080I As tb3_H080I"
        WS = WS & ",tb3.H113I As tb3_H113I"
        WS = WS & ",tb3.H114I As tb3_H114I"
        WS = WS & ",tb3.H115I As tb3_H115I"
        WS = WS & ",tb3.H116I As tb3_H116I"
        ' tb1 drives the query. The inner joins keep only insurers that have rows in all three
        ' 様式24 tables for the same year, prefecture and insurer number.
        WS = WS & " from 様式24HF01 As tb1 "
        WS = WS & " inner join 様式24HF012 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        WS = WS & " inner join 様式24HF013 As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' tb4 is matched only on year (NENDO) and insurer code (HCD), not on prefecture. If more
        ' than one tb4 row passes the filters for one insurer, that insurer's line is written more
        ' than once.
        WS = WS & " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' Only selection rows with DIV='K' and 集計SEL01=1 count. The year is inlined with single
        ' quotes doubled, so O'x becomes 'O''x'. The prefecture is inlined through Val as a
        ' number, so "13" gives 13 and "" or "abc" gives 0. Insurer number 0 is always excluded.
        WS = WS & "  where  tb4.DIV='K'  " &
            " and   tb4.集計SEL01=1  " &
            " and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") &
            "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
            "   and   tb1.保険者番号<>0 "
        ' This sort fixes the line order in the file: year first, then prefecture, then ascending
        ' current insurer number. The former number looked up later does not change this order.
        WS = WS & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        基FD024F1国 = False
        'ファイルの存在する場所を指定する
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The second argument False makes the writer overwrite any existing file at pPATH rather
        ' than append. Code page 932 sets the byte encoding of every line, including the quoted
        ' text fields.
        streamWriter = New System.IO.StreamWriter(pPATH, False, _
                                               encoding)

        ' The flag is raised only after the writer exists, so a failed open never reaches a Close
        ' call in Finally.
        CloseFlg = True

        ' Everything from here through to the file close is covered by the wrapper that prefixes
        ' the method name to error messages.
        Try

            ' The reset must come before any statement that can throw. Otherwise the Finally test
            ' would see a count left over from an earlier call.
            OUTCNT = 0
            ' The reader is kept in RS so that Finally can dispose it whether or not the loop
            ' finishes.
            RS = DBC.ExecuteSql2(WS)

            ' With no rows, the loop is skipped and an empty file is closed. Finally then deletes
            ' it, because OUTCNT is still 0.
            If RS.HasRows Then

                ' Each Read moves to the next insurer in the ORDER BY sequence. One iteration
                ' produces exactly one output line.
                Do While RS.Read()

                    '保険者マスタより対象年度の過去新保険者番号を取得（CHK時にはマスタ最新となっている為、元々の古い番号となる）
                    'HCDにて検索
                    Dim ws_date As Date = pﾈﾝﾄﾞ
                    ' The current insurer number is spliced unquoted into the condition, for
                    ' example HCD=123, and the OLDHCD column is read back as a string.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    ' A stored "0" is treated the same as no former number.
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' Falls back to the current number when there is no former one. For example,
                    ' OLDHCD "45" gives 45, while "0" or "" keeps the row's 保険者番号.
                    Dim OLDHCD As String = If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号"))
                    'ヘッダー項目出力
                    PRINT_DATA1 = ""
                    ' The year comes from pﾈﾝﾄﾞ converted to a Date, not from the row. For a date
                    ' in 2005, "yy" gives "05", Val turns it into 5, and "00" restores "05". A
                    ' pﾈﾝﾄﾞ that does not parse as a date throws on the first row, and the empty
                    ' file is then deleted.
                    PRINT_DATA1 &= Val(ws_date.ToString("yy")).ToString("00") '年度
                    ' The prefecture is padded to two digits, so 1 becomes "01". Values of 100 or
                    ' more are written in full.
                    PRINT_DATA1 &= "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' The former (or current) insurer number is padded to at least three digits,
                    ' so 7 becomes "007" and 1234 stays "1234".
                    PRINT_DATA1 &= "," & Val(OLDHCD).ToString("000")
                    ' Only this first column of the group is wrapped in double quotes, and only
                    ' when it is non-empty. A database null gives "" from ToString, so the field
                    ' is left empty with no quotes.
                    PRINT_DATA1 &= "," & If(RS("tb1_H01001").ToString() <> "", """" & RS("tb1_H01001") & """", "")
                    ' The remaining columns of the group are appended unquoted, each using its
                    ' value's default string form.
                    PRINT_DATA1 &= "," & RS("tb1_H01101")
                    PRINT_DATA1 &= "," & RS("tb1_H01201")
                    PRINT_DATA1 &= "," & RS("tb1_H01301")
                    PRINT_DATA1 &= "," & RS("tb1_H01401")
                    PRINT_DATA1 &= "," & RS("tb1_H01501")
                    PRINT_DATA1 &= "," & RS("tb1_H01601")
                    PRINT_DATA1 &= "," & RS("tb1_H01701")
                    PRINT_DATA1 &= "," & RS("tb1_H01801")
                    PRINT_DATA1 &= "," & RS("tb1_H01901")
                    PRINT_DATA1 &= "," & RS("tb1_H02001")
                    PRINT_DATA1 &= "," & RS("tb1_H02201")
                    PRINT_DATA1 &= "," & RS("tb2_H02301")
                    PRINT_DATA1 &= "," & RS("tb2_H02401")
                    PRINT_DATA1 &= "," & RS("tb2_H02501")
                    PRINT_DATA1 &= "," & RS("tb2_H02601")
                    PRINT_DATA1 &= "," & RS("tb3_H03701")
                    PRINT_DATA1 &= "," & RS("tb3_H03801")
                    PRINT_DATA1 &= "," & RS("tb3_H03901")
                    PRINT_DATA1 &= "," & RS("tb3_H04001")
                    PRINT_DATA1 &= "," & RS("tb3_H09301")
                    PRINT_DATA1 &= "," & RS("tb3_H09401")
                    PRINT_DATA1 &= "," & RS("tb3_H09501")
                    PRINT_DATA1 &= "," & RS("tb3_H09601")
                    PRINT_DATA1 &= "," & RS("tb2_H05301")
                    PRINT_DATA1 &= "," & RS("tb2_H05401")
                    PRINT_DATA1 &= "," & RS("tb2_H05501")
                    PRINT_DATA1 &= "," & RS("tb2_H05601")
                    PRINT_DATA1 &= "," & RS("tb2_H05701")
                    PRINT_DATA1 &= "," & RS("tb2_H05801")
                    PRINT_DATA1 &= "," & RS("tb2_H05901")
                    PRINT_DATA1 &= "," & RS("tb2_H06001")
                    ' tb1's H04101 sits between tb2's H06001 and H06301. This slot must keep its
                    ' place, because readers of the file go by position.
                    PRINT_DATA1 &= "," & RS("tb1_H04101")
                    PRINT_DATA1 &= "," & RS("tb2_H06301")
                    PRINT_DATA1 &= "," & RS("tb2_H06401")
                    PRINT_DATA1 &= "," & RS("tb2_H06501")
                    PRINT_DATA1 &= "," & RS("tb2_H06601")
                    PRINT_DATA1 &= "," & RS("tb3_H07701")
                    PRINT_DATA1 &= "," & RS("tb3_H07801")
                    PRINT_DATA1 &= "," & RS("tb3_H07901")
                    PRINT_DATA1 &= "," & RS("tb3_H08001")
                    PRINT_DATA1 &= "," & RS("tb3_H11301")
                    PRINT_DATA1 &= "," & RS("tb3_H11401")
                    PRINT_DATA1 &= "," & RS("tb3_H11501")
                    PRINT_DATA1 &= "," & RS("tb3_H11601")
                    ' The second group begins. Its first text column, H01002, is quoted by the
                    ' same rule as H01001, followed by the same 44 unquoted columns with suffix
                    ' 02.
                    PRINT_DATA1 &= "," & If(RS("tb1_H01002").ToString() <> "", """" & RS("tb1_H01002") & """", "")
                    PRINT_DATA1 &= "," & RS("tb1_H01102")
                    PRINT_DATA1 &= "," & RS("tb1_H01202")
                    PRINT_DATA1 &= "," & RS("tb1_H01302")
                    PRINT_DATA1 &= "," & RS("tb1_H01402")
                    PRINT_DATA1 &= "," & RS("tb1_H01502")
                    PRINT_DATA1 &= "," & RS("tb1_H01602")
                    PRINT_DATA1 &= "," & RS("tb1_H01702")
                    PRINT_DATA1 &= "," & RS("tb1_H01802")
                    PRINT_DATA1 &= "," & RS("tb1_H01902")
                    PRINT_DATA1 &= "," & RS("tb1_H02002")
                    PRINT_DATA1 &= "," & RS("tb1_H02202")
                    PRINT_DATA1 &= "," & RS("tb2_H02302")
                    PRINT_DATA1 &= "," & RS("tb2_H02402")
                    PRINT_DATA1 &= "," & RS("tb2_H02502")
                    PRINT_DATA1 &= "," & RS("tb2_H02602")
                    PRINT_DATA1 &= "," & RS("tb3_H03702")
                    PRINT_DATA1 &= "," & RS("tb3_H03802")
                    PRINT_DATA1 &= "," & RS("tb3_H03902")
                    PRINT_DATA1 &= "," & RS("tb3_H04002")
                    PRINT_DATA1 &= "," & RS("tb3_H09302")
                    PRINT_DATA1 &= "," & RS("tb3_H09402")
                    PRINT_DATA1 &= "," & RS("tb3_H09502")
                    PRINT_DATA1 &= "," & RS("tb3_H09602")
                    PRINT_DATA1 &= "," & RS("tb2_H05302")
                    PRINT_DATA1 &= "," & RS("tb2_H05402")
                    PRINT_DATA1 &= "," & RS("tb2_H05502")
                    PRINT_DATA1 &= "," & RS("tb2_H05602")
                    PRINT_DATA1 &= "," & RS("tb2_H05702")
                    PRINT_DATA1 &= "," & RS("tb2_H05802")
                    PRINT_DATA1 &= "," & RS("tb2_H05902")
                    PRINT_DATA1 &= "," & RS("tb2_H06002")
                    PRINT_DATA1 &= "," & RS("tb1_H04102")
                    PRINT_DATA1 &= "," & RS("tb2_H06302")
                    PRINT_DATA1 &= "," & RS("tb2_H06402")
                    PRINT_DATA1 &= "," & RS("tb2_H06502")
                    PRINT_DATA1 &= "," & RS("tb2_H06602")
                    PRINT_DATA1 &= "," & RS("tb3_H07702")
                    PRINT_DATA1 &= "," & RS("tb3_H07802")
                    PRINT_DATA1 &= "," & RS("tb3_H07902")
                    PRINT_DATA1 &= "," & RS("tb3_H08002")
                    PRINT_DATA1 &= "," & RS("tb3_H11302")
                    PRINT_DATA1 &= "," & RS("tb3_H11402")
                    PRINT_DATA1 &= "," & RS("tb3_H11502")
                    PRINT_DATA1 &= "," & RS("tb3_H11602")
                    ' The third group begins with H01003, again quoted only when non-empty.
                    PRINT_DATA1 &= "," & If(RS("tb1_H01003").ToString() <> "", """" & RS("tb1_H01003") & """", "")
                    PRINT_DATA1 &= "," & RS("tb1_H01103")
                    PRINT_DATA1 &= "," & RS("tb1_H01203")
                    PRINT_DATA1 &= "," & RS("tb1_H01303")
                    PRINT_DATA1 &= "," & RS("tb1_H01403")
                    PRINT_DATA1 &= "," & RS("tb1_H01503")
                    PRINT_DATA1 &= "," & RS("tb1_H01603")
                    PRINT_DATA1 &= "," & RS("tb1_H01703")
                    PRINT_DATA1 &= "," & RS("tb1_H01803")
                    PRINT_DATA1 &= "," & RS("tb1_H01903")
                    PRINT_DATA1 &= "," & RS("tb1_H02003")
                    PRINT_DATA1 &= "," & RS("tb1_H02203")
                    PRINT_DATA1 &= "," & RS("tb2_H02303")
                    PRINT_DATA1 &= "," & RS("tb2_H02403")
                    PRINT_DATA1 &= "," & RS("tb2_H02503")
                    PRINT_DATA1 &= "," & RS("tb2_H02603")
                    PRINT_DATA1 &= "," & RS("tb3_H03703")
                    PRINT_DATA1 &= "," & RS("tb3_H03803")
                    PRINT_DATA1 &= "," & RS("tb3_H03903")
                    PRINT_DATA1 &= "," & RS("tb3_H04003")
                    PRINT_DATA1 &= "," & RS("tb3_H09303")
                    PRINT_DATA1 &= "," & RS("tb3_H09403")
                    PRINT_DATA1 &= "," & RS("tb3_H09503")
                    PRINT_DATA1 &= "," & RS("tb3_H09603")
                    PRINT_DATA1 &= "," & RS("tb2_H05303")
                    PRINT_DATA1 &= "," & RS("tb2_H05403")
                    PRINT_DATA1 &= "," & RS("tb2_H05503")
                    PRINT_DATA1 &= "," & RS("tb2_H05603")
                    PRINT_DATA1 &= "," & RS("tb2_H05703")
                    PRINT_DATA1 &= "," & RS("tb2_H05803")
                    PRINT_DATA1 &= "," & RS("tb2_H05903")
                    PRINT_DATA1 &= "," & RS("tb2_H06003")
                    PRINT_DATA1 &= "," & RS("tb1_H04103")
                    PRINT_DATA1 &= "," & RS("tb2_H06303")
                    PRINT_DATA1 &= "," & RS("tb2_H06403")
                    PRINT_DATA1 &= "," & RS("tb2_H06503")
                    PRINT_DATA1 &= "," & RS("tb2_H06603")
                    PRINT_DATA1 &= "," & RS("tb3_H07703")
                    PRINT_DATA1 &= "," & RS("tb3_H07803")
                    PRINT_DATA1 &= "," & RS("tb3_H07903")
                    PRINT_DATA1 &= "," & RS("tb3_H08003")
                    PRINT_DATA1 &= "," & RS("tb3_H11303")
                    PRINT_DATA1 &= "," & RS("tb3_H11403")
                    PRINT_DATA1 &= "," & RS("tb3_H11503")
                    PRINT_DATA1 &= "," & RS("tb3_H11603")
                    PRINT_DATA1 &= "," & If(RS("tb1_H01004").ToString() <> "", """" & RS("tb1_H01004") & """", "")
                    PRINT_DATA1 &= "," & RS("tb1_H01104")
                    PRINT_DATA1 &= "," & RS("tb1_H01204")
                    PRINT_DATA1 &= "," & RS("tb1_H01304")
                    PRINT_DATA1 &= "," & RS("tb1_H01404")
                    PRINT_DATA1 &= "," & RS("tb1_H01504")
                    PRINT_DATA1 &= "," & RS("tb1_H01604")
                    PRINT_DATA1 &= "," & RS("tb1_H01704")
                    PRINT_DATA1 &= "," & RS("tb1_H01804")
                    PRINT_DATA1 &= "," & RS("tb1_H01904")
                    PRINT_DATA1 &= "," & RS("tb1_H02004")
                    PRINT_DATA1 &= "," & RS("tb1_H02204")
                    PRINT_DATA1 &= "," & RS("tb2_H02304")
                    PRINT_DATA1 &= "," & RS("tb2_H02404")
                    PRINT_DATA1 &= "," & RS("tb2_H02504")
                    PRINT_DATA1 &= "," & RS("tb2_H02604")
                    PRINT_DATA1 &= "," & RS("tb3_H03704")
                    PRINT_DATA1 &= "," & RS("tb3_H03804")
                    PRINT_DATA1 &= "," & RS("tb3_H03904")
                    PRINT_DATA1 &= "," & RS("tb3_H04004")
                    PRINT_DATA1 &= "," & RS("tb3_H09304")
                    PRINT_DATA1 &= "," & RS("tb3_H09404")
                    PRINT_DATA1 &= "," & RS("tb3_H09504")
                    PRINT_DATA1 &= "," & RS("tb3_H09604")
                    PRINT_DATA1 &= "," & RS("tb2_H05304")
                    PRINT_DATA1 &= "," & RS("tb2_H05404")
                    PRINT_DATA1 &= "," & RS("tb2_H05504")
                    PRINT_DATA1 &= "," & RS("tb2_H05604")
                    PRINT_DATA1 &= "," & RS("tb2_H05704")
                    PRINT_DATA1 &= "," & RS("tb2_H05804")
                    PRINT_DATA1 &= "," & RS("tb2_H05904")
                    PRINT_DATA1 &= "," & RS("tb2_H06004")
                    PRINT_DATA1 &= "," & RS("tb1_H04104")
                    PRINT_DATA1 &= "," & RS("tb2_H06304")
                    PRINT_DATA1 &= "," & RS("tb2_H06404")
                    PRINT_DATA1 &= "," & RS("tb2_H06504")
                    PRINT_DATA1 &= "," & RS("tb2_H06604")
                    PRINT_DATA1 &= "," & RS("tb3_H07704")
                    PRINT_DATA1 &= "," & RS("tb3_H07804")
                    PRINT_DATA1 &= "," & RS("tb3_H07904")
                    PRINT_DATA1 &= "," & RS("tb3_H08004")
                    PRINT_DATA1 &= "," & RS("tb3_H11304")
                    PRINT_DATA1 &= "," & RS("tb3_H11404")
                    PRINT_DATA1 &= "," & RS("tb3_H11504")
                    PRINT_DATA1 &= "," & RS("tb3_H11604")
                    PRINT_DATA1 &= "," & RS("tb1_H011I")
                    PRINT_DATA1 &= "," & RS("tb1_H012I")
                    PRINT_DATA1 &= "," & RS("tb1_H013I")
                    PRINT_DATA1 &= "," & RS("tb1_H014I")
                    PRINT_DATA1 &= "," & RS("tb1_H015I")
                    PRINT_DATA1 &= "," & RS("tb1_H016I")
                    PRINT_DATA1 &= "," & RS("tb1_H017I")
                    PRINT_DATA1 &= "," & RS("tb1_H018I")
                    PRINT_DATA1 &= "," & RS("tb1_H019I")
                    PRINT_DATA1 &= "," & RS("tb1_H020I")
                    PRINT_DATA1 &= "," & RS("tb1_H022I")
                    PRINT_DATA1 &= "," & RS("tb2_H023I")
                    PRINT_DATA1 &= "," & RS("tb2_H024I")
                    PRINT_DATA1 &= "," & RS("tb2_H025I")
                    PRINT_DATA1 &= "," & RS("tb2_H026I")
                    PRINT_DATA1 &= "," & RS("tb3_H037I")
                    PRINT_DATA1 &= "," & RS("tb3_H038I")
                    PRINT_DATA1 &= "," & RS("tb3_H039I")
                    PRINT_DATA1 &= "," & RS("tb3_H040I")
                    PRINT_DATA1 &= "," & RS("tb3_H093I")
                    PRINT_DATA1 &= "," & RS("tb3_H094I")
                    PRINT_DATA1 &= "," & RS("tb3_H095I")
                    PRINT_DATA1 &= "," & RS("tb3_H096I")
                    PRINT_DATA1 &= "," & RS("tb2_H053I")
                    PRINT_DATA1 &= "," & RS("tb2_H054I")
                    PRINT_DATA1 &= "," & RS("tb2_H055I")
                    PRINT_DATA1 &= "," & RS("tb2_H056I")
                    PRINT_DATA1 &= "," & RS("tb2_H057I")
                    PRINT_DATA1 &= "," & RS("tb2_H058I")
                    PRINT_DATA1 &= "," & RS("tb2_H059I")
                    PRINT_DATA1 &= "," & RS("tb2_H060I")
                    PRINT_DATA1 &= "," & RS("tb2_H063I")
                    PRINT_DATA1 &= "," & RS("tb2_H064I")
                    PRINT_DATA1 &= "," & RS("tb2_H065I")
                    PRINT_DATA1 &= "," & RS("tb2_H066I")
                    PRINT_DATA1 &= "," & RS("tb3_H077I")
                    PRINT_DATA1 &= "," & RS("tb3_H078I")
                    PRINT_DATA1 &= "," & RS("tb3_H079I")
                    PRINT_DATA1 &= "," & RS("tb3_H080I")
                    PRINT_DATA1 &= "," & RS("tb3_H113I")
                    PRINT_DATA1 &= "," & RS("tb3_H114I")
                    PRINT_DATA1 &= "," & RS("tb3_H115I")
                    PRINT_DATA1 &= "," & RS("tb3_H116I")
                    ' CNM_CUT is applied to the whole finished line before it is written.
                    ' WriteLine adds the line terminator.
                    streamWriter.WriteLine(CNM_CUT(PRINT_DATA1))
                    ' Counts only lines that were actually handed to the writer. Finally uses this
                    ' count to choose between deleting the file and adding to CHKCNT.
                    OUTCNT += 1

                Loop

            End If

            ' Closing here flushes the buffered lines. The flag is lowered only after Close
            ' returns, so a failure inside Close still leaves Finally responsible for the writer.
            streamWriter.Close()
            ' This stops Finally from closing the writer a second time on the success path.
            CloseFlg = False

            基FD024F1国 = True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception so its stack stays available.
            Throw New Exception("基FD024F1国 " & ex.Message, ex)
        Finally
            ' On the exception path, the writer is closed here so the file is released before the
            ' existence check and any delete below.
            If CloseFlg = True Then
                streamWriter.Close()
            End If

            ' The file is deleted only when no line was written. If an exception occurs after some
            ' lines were written, the partial file is kept and its lines are still added to
            ' CHKCNT.
            If OUTCNT = 0 And (File.Exists(pPATH)) Then
                File.Delete(pPATH)
            Else
                ' CHKCNT builds up across calls. This method only adds to it and never resets it.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file handling, whether the loop finished or
            ' was stopped by an exception.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

    End Function

End Class
