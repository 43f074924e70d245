' Exports one comma-separated text file per call: it builds a SELECT over three tables joined on
' 年度, 都道府県番号 and 保険者番号, filters them through a fourth table, and writes one Shift-JIS line per
' result row to pPATH. For each row, a lookup against 保険者マスタ through Refer may swap in an older
' code for the 保険者番号 field. Two class-level counters are shared with the rest of the class: OUTCNT
' is reset and then counts this call's lines, and CHKCNT receives that count afterwards. If no
' line was written, the output file is deleted.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.Odbc


Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Returns True only when every row has been written and the writer closed; failures inside the
    ''' Try are rethrown, not returned as False. pﾈﾝﾄﾞ is used twice: as a quoted literal in the
    ''' WHERE clause, and as input to CDate for each row. It must therefore parse as a date under
    ''' the current culture whenever rows exist. pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ passes through Val, so "13abc"
    ''' becomes 13 and non-numeric text becomes 0.
    ''' </summary>
    Public Function 基FD024F1続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so the Finally block can tell whether ExecuteSql2 ever returned a
        ' reader before disposing it.
        Dim rsRef1 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OutRec As String = ""

        ' True only while the writer is open and the normal path has not yet closed it. This lets
        ' Finally close the writer on the error path without closing it a second time on success.
        Dim fileRecord As Boolean = False

        ' Every selected column gets an alias made of the table prefix, an underscore and the
        ' column name, e.g. tb2.H02301 becomes tb2_H02301. The read loop fetches values by these
        ' aliases, so renaming one here requires the matching rsRef1(...) lookup below to change
        ' as well.
        SQL = "select "

        ' The three key columns lead the list. Only 都道府県番号 and 保険者番号 are read back later; the year
        ' field in the output comes from pﾈﾝﾄﾞ, not from this column.
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Four blocks of 45 columns follow, with suffixes 01 to 04, each in the same column order.
        ' That order is tb1 H010–H022 (12), tb2 H023–H026 (4), tb3 H037–H040 and H093–H096 (8),
        ' tb2 H053–H060 (8), tb1 H041 (1), tb2 H063–H066 (4), and tb3 H077–H080 and H113–H116 (8).
        SQL = SQL & ",tb1.H01001 As tb1_H01001"
        SQL = SQL & ",tb1.H01101 As tb1_H01101"
        SQL = SQL & ",tb1.H01201 As tb1_H01201"
        SQL = SQL & ",tb1.H01301 As tb1_H01301"
        SQL = SQL & ",tb1.H01401 As tb1_H01401"
        SQL = SQL & ",tb1.H01501 As tb1_H01501"
        SQL = SQL & ",tb1.H01601 As tb1_H01601"
        SQL = SQL & ",tb1.H01701 As tb1_H01701"
        SQL = SQL & ",tb1.H01801 As tb1_H01801"
        SQL = SQL & ",tb1.H01901 As tb1_H01901"
        SQL = SQL & ",tb1.H02001 As tb1_H02001"
        SQL = SQL & ",tb1.H02201 As tb1_H02201"
        SQL = SQL & ",tb2.H02301 As tb2_H02301"
        SQL = SQL & ",tb2.H02401 As tb2_H02401"
        SQL = SQL & ",tb2.H02501 As tb2_H02501"
        SQL = SQL & ",tb2.H02601 As tb2_H02601"
        SQL = SQL & ",tb3.H03701 As tb3_H03701"
        SQL = SQL & ",tb3.H03801 As tb3_H03801"
        SQL = SQL & ",tb3.H03901 As tb3_H03901"
        SQL = SQL & ",tb3.H04001 As tb3_H04001"
        SQL = SQL & ",tb3.H09301 As tb3_H09301"
        SQL = SQL & ",tb3.H09401 As tb3_H09401"
        SQL = SQL & ",tb3.H09501 As tb3_H09501"
        SQL = SQL & ",tb3.H09601 As tb3_H09601"
        SQL = SQL & ",tb2.H05301 As tb2_H05301"
        SQL = SQL & ",tb2.H05401 As tb2_H05401"
        SQL = SQL & ",tb2.H05501 As tb2_H05501"
        SQL = SQL & ",tb2.H05601 As tb2_H05601"
        SQL = SQL & ",tb2.H05701 As tb2_H05701"
        SQL = SQL & ",tb2.H05801 As tb2_H05801"
        SQL = SQL & ",tb2.H05901 As tb2_H05901"
        SQL = SQL & ",tb2.H06001 As tb2_H06001"
        SQL = SQL & ",tb1.H04101 As tb1_H04101"
        SQL = SQL & ",tb2.H06301 As tb2_H06301"
        SQL = SQL & ",tb2.H06401 As tb2_H06401"
        SQL = SQL & ",tb2.H06501 As tb2_H06501"
        SQL = SQL & ",tb2.H06601 As tb2_H06601"
        SQL = SQL & ",tb3.H07701 As tb3_H07701"
        SQL = SQL & ",tb3.H07801 As tb3_H07801"
        SQL = SQL & ",tb3.H07901 As tb3_H07901"
        SQL = SQL & ",tb3.H08001 As tb3_H08001"
        SQL = SQL & ",tb3.H11301 As tb3_H11301"
        SQL = SQL & ",tb3.H11401 As tb3_H11401"
        SQL = SQL & ",tb3.H11501 As tb3_H11501"
        SQL = SQL & ",tb3.H11601 As tb3_H11601"
        ' Second block with suffix 02, in exactly the same column order as the 01 block above, so
        ' the output keeps a fixed position for each column within every block.
        SQL = SQL & ",tb1.H01002 As tb1_H01002"
        SQL = SQL & ",tb1.H01102 As tb1_H01102"
        SQL = SQL & ",tb1.H01202 As tb1_H01202"
        SQL = SQL & ",tb1.H01302 As tb1_H01302"
        SQL = SQL & ",tb1.H01402 As tb1_H01402"
        SQL = SQL & ",tb1.H01502 As tb1_H01502"
        SQL = SQL & ",tb1.H01602 As tb1_H01602"
        SQL = SQL & ",tb1.H01702 As tb1_H01702"
        SQL = SQL & ",tb1.H01802 As tb1_H01802"
        SQL = SQL & ",tb1.H01902 As tb1_H01902"
        SQL = SQL & ",tb1.H02002 As tb1_H02002"
        SQL = SQL & ",tb1.H02202 As tb1_H02202"
        SQL = SQL & ",tb2.H02302 As tb2_H02302"
        SQL = SQL & ",tb2.H02402 As tb2_H02402"
        SQL = SQL & ",tb2.H02502 As tb2_H02502"
        SQL = SQL & ",tb2.H02602 As tb2_H02602"
        SQL = SQL & ",tb3.H03702 As tb3_H03702"
        SQL = SQL & ",tb3.H03802 As tb3_H03802"
        SQL = SQL & ",tb3.H03902 As tb3_H03902"
        SQL = SQL & ",tb3.H04002 As tb3_H04002"
        SQL = SQL & ",tb3.H09302 As tb3_H09302"
        SQL = SQL & ",tb3.H09402 As tb3_H09402"
        SQL = SQL & ",tb3.H09502 As tb3_H09502"
        SQL = SQL & ",tb3.H09602 As tb3_H09602"
        SQL = SQL & ",tb2.H05302 As tb2_H05302"
        SQL = SQL & ",tb2.H05402 As tb2_H05402"
        SQL = SQL & ",tb2.H05502 As tb2_H05502"
        SQL = SQL & ",tb2.H05602 As tb2_H05602"
        SQL = SQL & ",tb2.H05702 As tb2_H05702"
        SQL = SQL & ",tb2.H05802 As tb2_H05802"
        SQL = SQL & ",tb2.H05902 As tb2_H05902"
        SQL = SQL & ",tb2.H06002 As tb2_H06002"
        SQL = SQL & ",tb1.H04102 As tb1_H04102"
        SQL = SQL & ",tb2.H06302 As tb2_H06302"
        SQL = SQL & ",tb2.H06402 As tb2_H06402"
        SQL = SQL & ",tb2.H06502 As tb2_H06502"
        SQL = SQL & ",tb2.H06602 As tb2_H06602"
        SQL = SQL & ",tb3.H07702 As tb3_H07702"
        SQL = SQL & ",tb3.H07802 As tb3_H07802"
        SQL = SQL & ",tb3.H07902 As tb3_H07902"
        SQL = SQL & ",tb3.H08002 As tb3_H08002"
        SQL = SQL & ",tb3.H11302 As tb3_H11302"
        SQL = SQL & ",tb3.H11402 As tb3_H11402"
        SQL = SQL & ",tb3.H11502 As tb3_H11502"
        SQL = SQL & ",tb3.H11602 As tb3_H11602"
        ' Third block with suffix 03, again in the same 45-column order.
        SQL = SQL & ",tb1.H01003 As tb1_H01003"
        SQL = SQL & ",tb1.H01103 As tb1_H01103"
        SQL = SQL & ",tb1.H01203 As tb1_H01203"
        SQL = SQL & ",tb1.H01303 As tb1_H01303"
        SQL = SQL & ",tb1.H01403 As tb1_H01403"
        SQL = SQL & ",tb1.H01503 As tb1_H01503"
        SQL = SQL & ",tb1.H01603 As tb1_H01603"
        SQL = SQL & ",tb1.H01703 As tb1_H01703"
        SQL = SQL & ",tb1.H01803 As tb1_H01803"
        SQL = SQL & ",tb1.H01903 As tb1_H01903"
        SQL = SQL & ",tb1.H02003 As tb1_H02003"
        SQL = SQL & ",tb1.H02203 As tb1_H02203"
        SQL = SQL & ",tb2.H02303 As tb2_H02303"
        SQL = SQL & ",tb2.H02403 As tb2_H02403"
        SQL = SQL & ",tb2.H02503 As tb2_H02503"
        SQL = SQL & ",tb2.H02603 As tb2_H02603"
        SQL = SQL & ",tb3.H03703 As tb3_H03703"
        SQL = SQL & ",tb3.H03803 As tb3_H03803"
        SQL = SQL & ",tb3.H03903 As tb3_H03903"
        SQL = SQL & ",tb3.H04003 As tb3_H04003"
        SQL = SQL & ",tb3.H09303 As tb3_H09303"
        SQL = SQL & ",tb3.H09403 As tb3_H09403"
        SQL = SQL & ",tb3.H09503 As tb3_H09503"
        SQL = SQL & ",tb3.H09603 As tb3_H09603"
        SQL = SQL & ",tb2.H05303 As tb2_H05303"
        SQL = SQL & ",tb2.H05403 As tb2_H05403"
        SQL = SQL & ",tb2.H05503 As tb2_H05503"
        SQL = SQL & ",tb2.H05603 As tb2_H05603"
        SQL = SQL & ",tb2.H05703 As tb2_H05703"
        SQL = SQL & ",tb2.H05803 As tb2_H05803"
        SQL = SQL & ",tb2.H05903 As tb2_H05903"
        SQL = SQL & ",tb2.H06003 As tb2_H06003"
        SQL = SQL & ",tb1.H04103 As tb1_H04103"
        SQL = SQL & ",tb2.H06303 As tb2_H06303"
        SQL = SQL & ",tb2.H06403 As tb2_H06403"
        SQL = SQL & ",tb2.H06503 As tb2_H06503"
        SQL = SQL & ",tb2.H06603 As tb2_H06603"
        SQL = SQL & ",tb3.H07703 As tb3_H07703"
        SQL = SQL & ",tb3.H07803 As tb3_H07803"
        SQL = SQL & ",tb3.H07903 As tb3_H07903"
        SQL = SQL & ",tb3.H08003 As tb3_H08003"
        SQL = SQL & ",tb3.H11303 As tb3_H11303"
        SQL = SQL & ",tb3.H11403 As tb3_H11403"
        SQL = SQL & ",tb3.H11503 As tb3_H11503"
        SQL = SQL & ",tb3.H11603 As tb3_H11603"
        ' Fourth block with suffix 04, the last of the four numbered blocks, again in the same
        ' 45-column order.
        SQL = SQL & ",tb1.H01004 As tb1_H01004"
        SQL = SQL & ",tb1.H01104 As tb1_H01104"
        SQL = SQL & ",tb1.H01204 As tb1_H01204"
        SQL = SQL & ",tb1.H01304 As tb1_H01304"
        SQL = SQL & ",tb1.H01404 As tb1_H01404"
        SQL = SQL & ",tb1.H01504 As tb1_H01504"
        SQL = SQL & ",tb1.H01604 As tb1_H01604"
        SQL = SQL & ",tb1.H01704 As tb1_H01704"
        SQL = SQL & ",tb1.H01804 As tb1_H01804"
        SQL = SQL & ",tb1.H01904 As tb1_H01904"
        SQL = SQL & ",tb1.H02004 As tb1_H02004"
        SQL = SQL & ",tb1.H02204 As tb1_H02204"
        SQL = SQL & ",tb2.H02304 As tb2_H02304"
        SQL = SQL & ",tb2.H02404 As tb2_H02404"
        SQL = SQL & ",tb2.H02504 As tb2_H02504"
        SQL = SQL & ",tb2.H02604 As tb2_H02604"
        SQL = SQL & ",tb3.H03704 As tb3_H03704"
        SQL = SQL & ",tb3.H03804 As tb3_H03804"
        SQL = SQL & ",tb3.H03904 As tb3_H03904"
        SQL = SQL & ",tb3.H04004 As tb3_H04004"
        SQL = SQL & ",tb3.H09304 As tb3_H09304"
        SQL = SQL & ",tb3.H09404 As tb3_H09404"
        SQL = SQL & ",tb3.H09504 As tb3_H09504"
        SQL = SQL & ",tb3.H09604 As tb3_H09604"
        SQL = SQL & ",tb2.H05304 As tb2_H05304"
        SQL = SQL & ",tb2.H05404 As tb2_H05404"
        SQL = SQL & ",tb2.H05504 As tb2_H05504"
        SQL = SQL & ",tb2.H05604 As tb2_H05604"
        SQL = SQL & ",tb2.H05704 As tb2_H05704"
        SQL = SQL & ",tb2.H05804 As tb2_H05804"
        SQL = SQL & ",tb2.H05904 As tb2_H05904"
        SQL = SQL & ",tb2.H06004 As tb2_H06004"
        SQL = SQL & ",tb1.H04104 As tb1_H04104"
        SQL = SQL & ",tb2.H06304 As tb2_H06304"
        SQL = SQL & ",tb2.H06404 As tb2_H06404"
        SQL = SQL & ",tb2.H06504 As tb2_H06504"
        SQL = SQL & ",tb2.H06604 As tb2_H06604"
        SQL = SQL & ",tb3.H07704 As tb3_H07704"
        SQL = SQL & ",tb3.H07804 As tb3_H07804"
        SQL = SQL & ",tb3.H07904 As tb3_H07904"
        SQL = SQL & ",tb3.H08004 As tb3_H08004"
        SQL = SQL & ",tb3.H11304 As tb3_H11304"
        SQL = SQL & ",tb3.H11404 As tb3_H11404"
        SQL = SQL & ",tb3.H11504 As tb3_H11504"
        SQL = SQL & ",tb3.H11604 As tb3_H11604"

        ' The I-suffixed block has 43 columns, not 45. It follows the same order but has no H010I
        ' and no H041I. A maintainer matching output positions to columns must skip those two
        ' slots in this last block.
        SQL = SQL & ",tb1.H011I As tb1_H011I"
        SQL = SQL & ",tb1.H012I As tb1_H012I"
        SQL = SQL & ",tb1.H013I As tb1_H013I"
        SQL = SQL & ",tb1.H014I As tb1_H014I"
        SQL = SQL & ",tb1.H015I As tb1_H015I"
        SQL = SQL & ",tb1.H016I As tb1_H016I"
        SQL = SQL & ",tb1.H017I As tb1_H017I"
        SQL = SQL & ",tb1.H018I As tb1_H018I"
        SQL = SQL & ",tb1.H019I As tb1_H019I"
        SQL = SQL & ",tb1.H020I As tb1_H020I"
        SQL = SQL & ",tb1.H022I As tb1_H022I"
        SQL = SQL & ",tb2.H023I As tb2_H023I"
        SQL = SQL & ",tb2.H024I As tb2_H024I"
        SQL = SQL & ",tb2.H025I As tb2_H025I"
        SQL = SQL & ",tb2.H026I As tb2_H026I"
        SQL = SQL & ",tb3.H037I As tb3_H037I"
        SQL = SQL & ",tb3.H038I As tb3_H038I"
        SQL = SQL & ",tb3.H039I As tb3_H039I"
        SQL = SQL & ",tb3.H040I As tb3_H040I"
        SQL = SQL & ",tb3.H093I As tb3_H093I"
        SQL = SQL & ",tb3.H094I As tb3_H094I"
        SQL = SQL & ",tb3.H095I As tb3_H095I"
        SQL = SQL & ",tb3.H096I As tb3_H096I"
        SQL = SQL & ",tb2.H053I As tb2_H053I"
        SQL = SQL & ",tb2.H054I As tb2_H054I"
        SQL = SQL & ",tb2.H055I As tb2_H055I"
        SQL = SQL & ",tb2.H056I As tb2_H056I"
        SQL = SQL & ",tb2.H057I As tb2_H057I"
        SQL = SQL & ",tb2.H058I As tb2_H058I"
        SQL = SQL & ",tb2.H059I As tb2_H059I"
        SQL = SQL & ",tb2.H060I As tb2_H060I"
        SQL = SQL & ",tb2.H063I As tb2_H063I"
        SQL = SQL & ",tb2.H064I As tb2_H064I"
        SQL = SQL & ",tb2.H065I As tb2_H065I"
        SQL = SQL & ",tb2.H066I As tb2_H066I"
        SQL = SQL & ",tb3.H077I As tb3_H077I"
        SQL = SQL & ",tb3.H078I As tb3_H078I"
        SQL = SQL & ",tb3.H079I As tb3_H079I"
        SQL = SQL & ",tb3.H080I As tb3_H080I"
        SQL = SQL & ",tb3.H113I As tb3_H113I"
        SQL = SQL & ",tb3.H114I As tb3_H114I"
        SQL = SQL & ",tb3.H115I As tb3_H115I"
        SQL = SQL & ",tb3.H116I As tb3_H116I"

        ' tb1 drives the query, and all of the filter and ORDER BY conditions refer to its columns
        ' or to tb4.
        SQL = SQL & " from 様式24HF01N As tb1 "
        ' Inner joins on all three key columns mean that a key present in tb1 but missing from tb2
        ' or tb3 produces no output line at all.
        SQL = SQL & " inner join 様式24HF012N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQL = SQL & " inner join 様式24HF013N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"

        ' tb4 is matched on year (NENDO) and insurer code (HCD) only, not on 都道府県番号. By inner-join
        ' rules, if several tb4 rows for one NENDO/HCD pair pass the WHERE filter, the same tb1
        ' row appears once per matching tb4 row.
        SQL = SQL & " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' The year is embedded as a quoted literal with single quotes doubled, so O'X becomes
        ' 'O''X'. The prefecture number is embedded unquoted as Val's numeric result, so "07"
        ' becomes 7. Rows whose 保険者番号 is 0 are excluded, along with any rows not passing the tb4
        ' DIV and 集計SEL01 tests.
        SQL = SQL & "  where " & " tb4.DIV='K'  " & " and " & " tb4.集計SEL01=1  " & " and " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " & " and " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and " & " tb1.保険者番号<>0 "

        ' The sort on the three keys fixes the line order of the output file, so lines come out
        ' grouped by prefecture number and then ascending 保険者番号.
        SQL = SQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024F1続国 = False

        ' These two lines sit outside the Try. If the encoding or the file cannot be opened, the
        ' exception propagates unwrapped, and neither the Finally cleanup nor the OUTCNT reset
        ' takes place.
        Dim enc As Encoding = Encoding.GetEncoding(932)          '引数にコードページを指定する sjis=932
        ' The False argument overwrites any existing file at pPATH instead of appending, so each
        ' call starts the file from empty.
        Dim sw As New StreamWriter(pPATH, False, enc)
        ' Set immediately after a successful open; from here on, Finally is responsible for
        ' closing the writer if the normal close is never reached.
        fileRecord = True

        Try

            ' Reset before the query so that the zero test in Finally reflects only lines written
            ' by this call, not counts left over from earlier calls that share the field.
            OUTCNT = 0
            ' The reader is forward-only: each row is read once, in the ORDER BY sequence, and all
            ' of its columns are pulled by alias inside the loop.
            rsRef1 = DBC.ExecuteSql2(SQL)

            ' With no rows, nothing is written. The writer is closed, Finally deletes the empty
            ' file because OUTCNT is 0, and the method still returns True.
            If rsRef1.HasRows Then

                While rsRef1.Read()


                    ' Although the value is the same for every row, it is recomputed inside the
                    ' loop. A pﾈﾝﾄﾞ that CDate cannot parse therefore fails on the first row,
                    ' after the file has been created.
                    Dim KijyunDate As Date
                    KijyunDate = CDate(pﾈﾝﾄﾞ)

                    ' The lookup condition is built by concatenating the row's 保険者番号 directly
                    ' after "HCD=". A returned "0" is treated the same as no old code.
                    Dim OLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & rsRef1("tb1_保険者番号"))
                    ' Normalises "0" to empty so that the single test below decides between the
                    ' looked-up code and the row's own 保険者番号.
                    If OLDHCD = "0" Then
                        OLDHCD = ""
                    End If


                    Dim w_HCD As String
                    ' A non-empty OLDHCD wins; otherwise the row's current 保険者番号 is used. For
                    ' example, OLDHCD "0" becomes "" on the line above, so the row's own number is
                    ' written.
                    w_HCD = If(OLDHCD <> "", OLDHCD, rsRef1("tb1_保険者番号"))

                    OutRec = ""

                    ' The two-digit year comes from the "yy" format, and the Val/"00" round trip
                    ' keeps a leading zero. A date in 2005 gives "05", then 5, then "05"; a date
                    ' in 2023 gives "23".
                    OutRec = OutRec & Val(KijyunDate.ToString("yy")).ToString("00")
                    ' The prefecture number is zero-padded to two digits, so 7 becomes "07".
                    ' Values of 100 or more print in full, because the format string pads but
                    ' never truncates.
                    OutRec = OutRec & "," & Val(rsRef1("tb1_都道府県番号")).ToString("00")
                    ' Zero-padded to three digits, so 7 becomes "007", while 1234 stays "1234". A
                    ' non-numeric w_HCD goes through Val to 0 and is written as "000".
                    OutRec = OutRec & "," & Val(w_HCD).ToString("000")
                    ' The first column of each numbered block (H010xx) is the only value wrapped
                    ' in double quotes, and only when its text is non-empty. An empty value leaves
                    ' the field blank rather than writing "".
                    OutRec = OutRec & "," & If(rsRef1("tb1_H01001").ToString() <> "", """" & rsRef1("tb1_H01001") & """", "")
                    ' All remaining values are appended without quotes in their default text form,
                    ' so the field count per line is fixed. The total is 3 key fields, plus 4 × 45
                    ' numbered fields, plus 43 I-suffixed fields, giving 226 fields before
                    ' CNM_CUT.
                    OutRec = OutRec & "," & rsRef1("tb1_H01101")
                    OutRec = OutRec & "," & rsRef1("tb1_H01201")
                    OutRec = OutRec & "," & rsRef1("tb1_H01301")
                    OutRec = OutRec & "," & rsRef1("tb1_H01401")
                    OutRec = OutRec & "," & rsRef1("tb1_H01501")
                    OutRec = OutRec & "," & rsRef1("tb1_H01601")
                    OutRec = OutRec & "," & rsRef1("tb1_H01701")
                    OutRec = OutRec & "," & rsRef1("tb1_H01801")
                    OutRec = OutRec & "," & rsRef1("tb1_H01901")
                    OutRec = OutRec & "," & rsRef1("tb1_H02001")
                    OutRec = OutRec & "," & rsRef1("tb1_H02201")
                    OutRec = OutRec & "," & rsRef1("tb2_H02301")
                    OutRec = OutRec & "," & rsRef1("tb2_H02401")
                    OutRec = OutRec & "," & rsRef1("tb2_H02501")
                    OutRec = OutRec & "," & rsRef1("tb2_H02601")
                    OutRec = OutRec & "," & rsRef1("tb3_H03701")
                    OutRec = OutRec & "," & rsRef1("tb3_H03801")
                    OutRec = OutRec & "," & rsRef1("tb3_H03901")
                    OutRec = OutRec & "," & rsRef1("tb3_H04001")
                    OutRec = OutRec & "," & rsRef1("tb3_H09301")
                    OutRec = OutRec & "," & rsRef1("tb3_H09401")
                    OutRec = OutRec & "," & rsRef1("tb3_H09501")
                    OutRec = OutRec & "," & rsRef1("tb3_H09601")
                    OutRec = OutRec & "," & rsRef1("tb2_H05301")
                    OutRec = OutRec & "," & rsRef1("tb2_H05401")
                    OutRec = OutRec & "," & rsRef1("tb2_H05501")
                    OutRec = OutRec & "," & rsRef1("tb2_H05601")
                    OutRec = OutRec & "," & rsRef1("tb2_H05701")
                    OutRec = OutRec & "," & rsRef1("tb2_H05801")
                    OutRec = OutRec & "," & rsRef1("tb2_H05901")
                    OutRec = OutRec & "," & rsRef1("tb2_H06001")
                    OutRec = OutRec & "," & rsRef1("tb1_H04101")
                    OutRec = OutRec & "," & rsRef1("tb2_H06301")
                    OutRec = OutRec & "," & rsRef1("tb2_H06401")
                    OutRec = OutRec & "," & rsRef1("tb2_H06501")
                    OutRec = OutRec & "," & rsRef1("tb2_H06601")
                    OutRec = OutRec & "," & rsRef1("tb3_H07701")
                    OutRec = OutRec & "," & rsRef1("tb3_H07801")
                    OutRec = OutRec & "," & rsRef1("tb3_H07901")
                    OutRec = OutRec & "," & rsRef1("tb3_H08001")
                    OutRec = OutRec & "," & rsRef1("tb3_H11301")
                    OutRec = OutRec & "," & rsRef1("tb3_H11401")
                    OutRec = OutRec & "," & rsRef1("tb3_H11501")
                    OutRec = OutRec & "," & rsRef1("tb3_H11601")
                    ' Start of the 02 block; the quoted H010 field marks the block boundary,
                    ' exactly as on the 01 line above.
                    OutRec = OutRec & "," & If(rsRef1("tb1_H01002").ToString() <> "", """" & rsRef1("tb1_H01002") & """", "")
                    OutRec = OutRec & "," & rsRef1("tb1_H01102")
                    OutRec = OutRec & "," & rsRef1("tb1_H01202")
                    OutRec = OutRec & "," & rsRef1("tb1_H01302")
                    OutRec = OutRec & "," & rsRef1("tb1_H01402")
                    OutRec = OutRec & "," & rsRef1("tb1_H01502")
                    OutRec = OutRec & "," & rsRef1("tb1_H01602")
                    OutRec = OutRec & "," & rsRef1("tb1_H01702")
                    OutRec = OutRec & "," & rsRef1("tb1_H01802")
                    OutRec = OutRec & "," & rsRef1("tb1_H01902")
                    OutRec = OutRec & "," & rsRef1("tb1_H02002")
                    OutRec = OutRec & "," & rsRef1("tb1_H02202")
                    OutRec = OutRec & "," & rsRef1("tb2_H02302")
                    OutRec = OutRec & "," & rsRef1("tb2_H02402")
                    OutRec = OutRec & "," & rsRef1("tb2_H02502")
                    OutRec = OutRec & "," & rsRef1("tb2_H02602")
                    OutRec = OutRec & "," & rsRef1("tb3_H03702")
                    OutRec = OutRec & "," & rsRef1("tb3_H03802")
                    OutRec = OutRec & "," & rsRef1("tb3_H03902")
                    OutRec = OutRec & "," & rsRef1("tb3_H04002")
                    OutRec = OutRec & "," & rsRef1("tb3_H09302")
                    OutRec = OutRec & "," & rsRef1("tb3_H09402")
                    OutRec = OutRec & "," & rsRef1("tb3_H09502")
                    OutRec = OutRec & "," & rsRef1("tb3_H09602")
                    OutRec = OutRec & "," & rsRef1("tb2_H05302")
                    OutRec = OutRec & "," & rsRef1("tb2_H05402")
                    OutRec = OutRec & "," & rsRef1("tb2_H05502")
                    OutRec = OutRec & "," & rsRef1("tb2_H05602")
                    OutRec = OutRec & "," & rsRef1("tb2_H05702")
                    OutRec = OutRec & "," & rsRef1("tb2_H05802")
                    OutRec = OutRec & "," & rsRef1("tb2_H05902")
                    OutRec = OutRec & "," & rsRef1("tb2_H06002")
                    OutRec = OutRec & "," & rsRef1("tb1_H04102")
                    OutRec = OutRec & "," & rsRef1("tb2_H06302")
                    OutRec = OutRec & "," & rsRef1("tb2_H06402")
                    OutRec = OutRec & "," & rsRef1("tb2_H06502")
                    OutRec = OutRec & "," & rsRef1("tb2_H06602")
                    OutRec = OutRec & "," & rsRef1("tb3_H07702")
                    OutRec = OutRec & "," & rsRef1("tb3_H07802")
                    OutRec = OutRec & "," & rsRef1("tb3_H07902")
                    OutRec = OutRec & "," & rsRef1("tb3_H08002")
                    OutRec = OutRec & "," & rsRef1("tb3_H11302")
                    OutRec = OutRec & "," & rsRef1("tb3_H11402")
                    OutRec = OutRec & "," & rsRef1("tb3_H11502")
                    OutRec = OutRec & "," & rsRef1("tb3_H11602")
                    ' Start of the 03 block; the same quoting rule applies to its H010 column.
                    OutRec = OutRec & "," & If(rsRef1("tb1_H01003").ToString() <> "", """" & rsRef1("tb1_H01003") & """", "")
                    OutRec = OutRec & "," & rsRef1("tb1_H01103")
                    OutRec = OutRec & "," & rsRef1("tb1_H01203")
                    OutRec = OutRec & "," & rsRef1("tb1_H01303")
                    OutRec = OutRec & "," & rsRef1("tb1_H01403")
                    OutRec = OutRec & "," & rsRef1("tb1_H01503")
                    OutRec = OutRec & "," & rsRef1("tb1_H01603")
                    OutRec = OutRec & "," & rsRef1("tb1_H01703")
                    OutRec = OutRec & "," & rsRef1("tb1_H01803")
                    OutRec = OutRec & "," & rsRef1("tb1_H01903")
                    OutRec = OutRec & "," & rsRef1("tb1_H02003")
                    OutRec = OutRec & "," & rsRef1("tb1_H02203")
                    OutRec = OutRec & "," & rsRef1("tb2_H02303")
                    OutRec = OutRec & "," & rsRef1("tb2_H02403")
                    OutRec = OutRec & "," & rsRef1("tb2_H02503")
                    OutRec = OutRec & "," & rsRef1("tb2_H02603")
                    OutRec = OutRec & "," & rsRef1("tb3_H03703")
                    OutRec = OutRec & "," & rsRef1("tb3_H03803")
                    OutRec = OutRec & "," & rsRef1("tb3_H03903")
                    OutRec = OutRec & "," & rsRef1("tb3_H04003")
                    OutRec = OutRec & "," & rsRef1("tb3_H09303")
                    OutRec = OutRec & "," & rsRef1("tb3_H09403")
                    OutRec = OutRec & "," & rsRef1("tb3_H09503")
                    OutRec = OutRec & "," & rsRef1("tb3_H09603")
                    OutRec = OutRec & "," & rsRef1("tb2_H05303")
                    OutRec = OutRec & "," & rsRef1("tb2_H05403")
                    OutRec = OutRec & "," & rsRef1("tb2_H05503")
                    OutRec = OutRec & "," & rsRef1("tb2_H05603")
                    OutRec = OutRec & "," & rsRef1("tb2_H05703")
                    OutRec = OutRec & "," & rsRef1("tb2_H05803")
                    OutRec = OutRec & "," & rsRef1("tb2_H05903")
                    OutRec = OutRec & "," & rsRef1("tb2_H06003")
                    OutRec = OutRec & "," & rsRef1("tb1_H04103")
                    OutRec = OutRec & "," & rsRef1("tb2_H06303")
                    OutRec = OutRec & "," & rsRef1("tb2_H06403")
                    OutRec = OutRec & "," & rsRef1("tb2_H06503")
                    OutRec = OutRec & "," & rsRef1("tb2_H06603")
                    OutRec = OutRec & "," & rsRef1("tb3_H07703")
                    OutRec = OutRec & "," & rsRef1("tb3_H07803")
                    OutRec = OutRec & "," & rsRef1("tb3_H07903")
                    OutRec = OutRec & "," & rsRef1("tb3_H08003")
                    OutRec = OutRec & "," & rsRef1("tb3_H11303")
                    OutRec = OutRec & "," & rsRef1("tb3_H11403")
                    OutRec = OutRec & "," & rsRef1("tb3_H11503")
                    OutRec = OutRec & "," & rsRef1("tb3_H11603")
                    ' Start of the 04 block; the same quoting rule applies to its H010 column.
                    OutRec = OutRec & "," & If(rsRef1("tb1_H01004").ToString() <> "", """" & rsRef1("tb1_H01004") & """", "")
                    OutRec = OutRec & "," & rsRef1("tb1_H01104")
                    OutRec = OutRec & "," & rsRef1("tb1_H01204")
                    OutRec = OutRec & "," & rsRef1("tb1_H01304")
                    OutRec = OutRec & "," & rsRef1("tb1_H01404")
                    OutRec = OutRec & "," & rsRef1("tb1_H01504")
                    OutRec = OutRec & "," & rsRef1("tb1_H01604")
                    OutRec = OutRec & "," & rsRef1("tb1_H01704")
                    OutRec = OutRec & "," & rsRef1("tb1_H01804")
                    OutRec = OutRec & "," & rsRef1("tb1_H01904")
                    OutRec = OutRec & "," & rsRef1("tb1_H02004")
                    OutRec = OutRec & "," & rsRef1("tb1_H02204")
                    OutRec = OutRec & "," & rsRef1("tb2_H02304")
                    OutRec = OutRec & "," & rsRef1("tb2_H02404")
                    OutRec = OutRec & "," & rsRef1("tb2_H02504")
                    OutRec = OutRec & "," & rsRef1("tb2_H02604")
                    OutRec = OutRec & "," & rsRef1("tb3_H03704")
                    OutRec = OutRec & "," & rsRef1("tb3_H03804")
                    OutRec = OutRec & "," & rsRef1("tb3_H03904")
                    OutRec = OutRec & "," & rsRef1("tb3_H04004")
                    OutRec = OutRec & "," & rsRef1("tb3_H09304")
                    OutRec = OutRec & "," & rsRef1("tb3_H09404")
                    OutRec = OutRec & "," & rsRef1("tb3_H09504")
                    OutRec = OutRec & "," & rsRef1("tb3_H09604")
                    OutRec = OutRec & "," & rsRef1("tb2_H05304")
                    OutRec = OutRec & "," & rsRef1("tb2_H05404")
                    OutRec = OutRec & "," & rsRef1("tb2_H05504")
                    OutRec = OutRec & "," & rsRef1("tb2_H05604")
                    OutRec = OutRec & "," & rsRef1("tb2_H05704")
                    OutRec = OutRec & "," & rsRef1("tb2_H05804")
                    OutRec = OutRec & "," & rsRef1("tb2_H05904")
                    OutRec = OutRec & "," & rsRef1("tb2_H06004")
                    OutRec = OutRec & "," & rsRef1("tb1_H04104")
                    OutRec = OutRec & "," & rsRef1("tb2_H06304")
                    OutRec = OutRec & "," & rsRef1("tb2_H06404")
                    OutRec = OutRec & "," & rsRef1("tb2_H06504")
                    OutRec = OutRec & "," & rsRef1("tb2_H06604")
                    OutRec = OutRec & "," & rsRef1("tb3_H07704")
                    OutRec = OutRec & "," & rsRef1("tb3_H07804")
                    OutRec = OutRec & "," & rsRef1("tb3_H07904")
                    OutRec = OutRec & "," & rsRef1("tb3_H08004")
                    OutRec = OutRec & "," & rsRef1("tb3_H11304")
                    OutRec = OutRec & "," & rsRef1("tb3_H11404")
                    OutRec = OutRec & "," & rsRef1("tb3_H11504")
                    OutRec = OutRec & "," & rsRef1("tb3_H11604")
                    ' The I-suffixed fields are appended last, as 43 unquoted values with no H010I
                    ' or H041I slots, matching the SELECT list.
                    OutRec = OutRec & "," & rsRef1("tb1_H011I")
                    OutRec = OutRec & "," & rsRef1("tb1_H012I")
                    OutRec = OutRec & "," & rsRef1("tb1_H013I")
                    OutRec = OutRec & "," & rsRef1("tb1_H014I")
                    OutRec = OutRec & "," & rsRef1("tb1_H015I")
                    OutRec = OutRec & "," & rsRef1("tb1_H016I")
                    OutRec = OutRec & "," & rsRef1("tb1_H017I")
                    OutRec = OutRec & "," & rsRef1("tb1_H018I")
                    OutRec = OutRec & "," & rsRef1("tb1_H019I")
                    OutRec = OutRec & "," & rsRef1("tb1_H020I")
                    OutRec = OutRec & "," & rsRef1("tb1_H022I")
                    OutRec = OutRec & "," & rsRef1("tb2_H023I")
                    OutRec = OutRec & "," & rsRef1("tb2_H024I")
                    OutRec = OutRec & "," & rsRef1("tb2_H025I")
                    OutRec = OutRec & "," & rsRef1("tb2_H026I")
                    OutRec = OutRec & "," & rsRef1("tb3_H037I")
                    OutRec = OutRec & "," & rsRef1("tb3_H038I")
                    OutRec = OutRec & "," & rsRef1("tb3_H039I")
                    OutRec = OutRec & "," & rsRef1("tb3_H040I")
                    OutRec = OutRec & "," & rsRef1("tb3_H093I")
                    OutRec = OutRec & "," & rsRef1("tb3_H094I")
                    OutRec = OutRec & "," & rsRef1("tb3_H095I")
                    OutRec = OutRec & "," & rsRef1("tb3_H096I")
                    OutRec = OutRec & "," & rsRef1("tb2_H053I")
                    OutRec = OutRec & "," & rsRef1("tb2_H054I")
                    OutRec = OutRec & "," & rsRef1("tb2_H055I")
                    OutRec = OutRec & "," & rsRef1("tb2_H056I")
                    OutRec = OutRec & "," & rsRef1("tb2_H057I")
                    OutRec = OutRec & "," & rsRef1("tb2_H058I")
                    OutRec = OutRec & "," & rsRef1("tb2_H059I")
                    OutRec = OutRec & "," & rsRef1("tb2_H060I")
                    OutRec = OutRec & "," & rsRef1("tb2_H063I")
                    OutRec = OutRec & "," & rsRef1("tb2_H064I")
                    OutRec = OutRec & "," & rsRef1("tb2_H065I")
                    OutRec = OutRec & "," & rsRef1("tb2_H066I")
                    OutRec = OutRec & "," & rsRef1("tb3_H077I")
                    OutRec = OutRec & "," & rsRef1("tb3_H078I")
                    OutRec = OutRec & "," & rsRef1("tb3_H079I")
                    OutRec = OutRec & "," & rsRef1("tb3_H080I")
                    OutRec = OutRec & "," & rsRef1("tb3_H113I")
                    OutRec = OutRec & "," & rsRef1("tb3_H114I")
                    OutRec = OutRec & "," & rsRef1("tb3_H115I")
                    OutRec = OutRec & "," & rsRef1("tb3_H116I")

                    ' The line written to the file is whatever CNM_CUT returns for OutRec. The
                    ' 226-field layout built above describes the text before that call.
                    sw.WriteLine(CNM_CUT(OutRec))
                    ' Counted only after a successful write. A row that throws while its line is
                    ' being built is never counted, which matters for the delete-or-accumulate
                    ' decision in Finally.
                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' The normal close flushes the writer; clearing the flag afterwards stops Finally from
            ' closing it again.
            sw.Close()
            fileRecord = False

            基FD024F1続国 = True

        Catch ex As System.Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception. Finally still runs before the new exception leaves the method.
            Throw New Exception("基FD024F1続国 " + ex.Message, ex)
        Finally
            'ファイルクローズ
            If fileRecord = True Then
                ' Closing on the error path releases the file handle. Without this, the writer
                ' would still hold the file open when the File.Delete below tries to remove it.
                sw.Close()
            End If
            ' If zero lines were written, whether because there were no rows or because the first
            ' row failed, the file is removed. If some lines were written before an error, the
            ' partial file is kept.
            If (OUTCNT = 0 And File.Exists(pPATH)) Then
                File.Delete(pPATH)
            Else
                ' Adds this call's line count to CHKCNT, including the lines of a partial file
                ' left by an error. This method never resets CHKCNT.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed on every outcome in which ExecuteSql2 returned one, whether
            ' the method succeeds or throws.
            If rsRef1 IsNot Nothing Then
                rsRef1.Dispose()
            End If
        End Try

    End Function


End Class
