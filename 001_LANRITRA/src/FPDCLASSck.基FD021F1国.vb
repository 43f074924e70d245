' Exports one comma-separated text file for a given 年度 and 都道府県番号. It joins the three 様式21HF
' tables row for row on 年度, 都道府県番号 and 保険者番号, and keeps only rows whose 保険者番号 has a 県集計保険者 entry
' with DIV 'K' and 集計SEL01 = 1. The method builds the SQL, runs it through DBC.ExecuteSql2, takes
' the code for each row from Refer on 保険者マスタ or from tb1, and writes one CNM_CUT-processed line
' per row. It shares OUTCNT and CHKCNT with the rest of the class: OUTCNT is reset and counts this
' call's lines, and CHKCNT adds them up afterwards.
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pﾈﾝﾄﾞ must serve two uses at once: it is compared literally to tb1.年度 in SQL and also
    ''' converted with CDate for the year field. A string that matches the stored 年度 but cannot be
    ''' read as a date therefore fails on the first row. Callers see either True or an exception,
    ''' never False.
    ''' </summary>
    Function 基FD021F1国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SS As String = ""
        Dim WW As String = ""
        ' OPENF tracks whether F still needs closing, so the Finally block closes it only when the
        ' normal close was not reached.
        Dim OPENF As Boolean = False
        ' The select list has 186 columns: tb1's three keys, 63 more from tb1, 80 from tb2 and 40
        ' from tb3. Each is aliased as table prefix plus column name, and those aliases are what
        ' the loop reads, so a rename here needs the matching rename below.
        SS = "select "
        SS &= " tb1.年度 As tb1_年度"
        SS &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SS &= ",tb1.保険者番号 As tb1_保険者番号"
        SS &= ",tb1.H01001 As tb1_H01001"
        SS &= ",tb1.H01101 As tb1_H01101"
        SS &= ",tb1.H01201 As tb1_H01201"
        SS &= ",tb1.H01301 As tb1_H01301"
        SS &= ",tb1.H01401 As tb1_H01401"
        SS &= ",tb1.H01501 As tb1_H01501"
        SS &= ",tb1.H01601 As tb1_H01601"
        SS &= ",tb1.H01701 As tb1_H01701"
        SS &= ",tb1.H01801 As tb1_H01801"
        SS &= ",tb1.H01901 As tb1_H01901"
        SS &= ",tb1.H02001 As tb1_H02001"
        SS &= ",tb1.H02201 As tb1_H02201"
        SS &= ",tb1.H04101 As tb1_H04101"
        SS &= ",tb1.H01002 As tb1_H01002"
        SS &= ",tb1.H01102 As tb1_H01102"
        SS &= ",tb1.H01202 As tb1_H01202"
        SS &= ",tb1.H01302 As tb1_H01302"
        SS &= ",tb1.H01402 As tb1_H01402"
        SS &= ",tb1.H01502 As tb1_H01502"
        SS &= ",tb1.H01602 As tb1_H01602"
        SS &= ",tb1.H01702 As tb1_H01702"
        SS &= ",tb1.H01802 As tb1_H01802"
        SS &= ",tb1.H01902 As tb1_H01902"
        SS &= ",tb1.H02002 As tb1_H02002"
        SS &= ",tb1.H02202 As tb1_H02202"
        SS &= ",tb1.H04102 As tb1_H04102"
        SS &= ",tb1.H01003 As tb1_H01003"
        SS &= ",tb1.H01103 As tb1_H01103"
        SS &= ",tb1.H01203 As tb1_H01203"
        SS &= ",tb1.H01303 As tb1_H01303"
        SS &= ",tb1.H01403 As tb1_H01403"
        SS &= ",tb1.H01503 As tb1_H01503"
        SS &= ",tb1.H01603 As tb1_H01603"
        SS &= ",tb1.H01703 As tb1_H01703"
        SS &= ",tb1.H01803 As tb1_H01803"
        SS &= ",tb1.H01903 As tb1_H01903"
        SS &= ",tb1.H02003 As tb1_H02003"
        SS &= ",tb1.H02203 As tb1_H02203"
        SS &= ",tb1.H04103 As tb1_H04103"
        SS &= ",tb1.H01004 As tb1_H01004"
        SS &= ",tb1.H01104 As tb1_H01104"
        SS &= ",tb1.H01204 As tb1_H01204"
        SS &= ",tb1.H01304 As tb1_H01304"
        SS &= ",tb1.H01404 As tb1_H01404"
        SS &= ",tb1.H01504 As tb1_H01504"
        SS &= ",tb1.H01604 As tb1_H01604"
        SS &= ",tb1.H01704 As tb1_H01704"
        SS &= ",tb1.H01804 As tb1_H01804"
        SS &= ",tb1.H01904 As tb1_H01904"
        SS &= ",tb1.H02004 As tb1_H02004"
        SS &= ",tb1.H02204 As tb1_H02204"
        SS &= ",tb1.H04104 As tb1_H04104"
        SS &= ",tb1.H011I As tb1_H011I"
        SS &= ",tb1.H012I As tb1_H012I"
        SS &= ",tb1.H013I As tb1_H013I"
        SS &= ",tb1.H014I As tb1_H014I"
        SS &= ",tb1.H015I As tb1_H015I"
        SS &= ",tb1.H016I As tb1_H016I"
        SS &= ",tb1.H017I As tb1_H017I"
        SS &= ",tb1.H018I As tb1_H018I"
        SS &= ",tb1.H019I As tb1_H019I"
        SS &= ",tb1.H020I As tb1_H020I"
        SS &= ",tb1.H022I As tb1_H022I"
        SS &= ",tb2.H02301 As tb2_H02301"
        SS &= ",tb2.H02401 As tb2_H02401"
        SS &= ",tb2.H02501 As tb2_H02501"
        SS &= ",tb2.H02601 As tb2_H02601"
        SS &= ",tb2.H05301 As tb2_H05301"
        SS &= ",tb2.H05401 As tb2_H05401"
        SS &= ",tb2.H05501 As tb2_H05501"
        SS &= ",tb2.H05601 As tb2_H05601"
        SS &= ",tb2.H05701 As tb2_H05701"
        SS &= ",tb2.H05801 As tb2_H05801"
        SS &= ",tb2.H05901 As tb2_H05901"
        SS &= ",tb2.H06001 As tb2_H06001"
        SS &= ",tb2.H06301 As tb2_H06301"
        SS &= ",tb2.H06401 As tb2_H06401"
        SS &= ",tb2.H06501 As tb2_H06501"
        SS &= ",tb2.H06601 As tb2_H06601"
        SS &= ",tb2.H02302 As tb2_H02302"
        SS &= ",tb2.H02402 As tb2_H02402"
        SS &= ",tb2.H02502 As tb2_H02502"
        SS &= ",tb2.H02602 As tb2_H02602"
        SS &= ",tb2.H05302 As tb2_H05302"
        SS &= ",tb2.H05402 As tb2_H05402"
        SS &= ",tb2.H05502 As tb2_H05502"
        SS &= ",tb2.H05602 As tb2_H05602"
        SS &= ",tb2.H05702 As tb2_H05702"
        SS &= ",tb2.H05802 As tb2_H05802"
        SS &= ",tb2.H05902 As tb2_H05902"
        SS &= ",tb2.H06002 As tb2_H06002"
        SS &= ",tb2.H06302 As tb2_H06302"
        SS &= ",tb2.H06402 As tb2_H06402"
        SS &= ",tb2.H06502 As tb2_H06502"
        SS &= ",tb2.H06602 As tb2_H06602"
        SS &= ",tb2.H02303 As tb2_H02303"
        SS &= ",tb2.H02403 As tb2_H02403"
        SS &= ",tb2.H02503 As tb2_H02503"
        SS &= ",tb2.H02603 As tb2_H02603"
        SS &= ",tb2.H05303 As tb2_H05303"
        SS &= ",tb2.H05403 As tb2_H05403"
        SS &= ",tb2.H05503 As tb2_H05503"
        SS &= ",tb2.H05603 As tb2_H05603"
        SS &= ",tb2.H05703 As tb2_H05703"
        SS &= ",tb2.H05803 As tb2_H05803"
        SS &= ",tb2.H05903 As tb2_H05903"
        SS &= ",tb2.H06003 As tb2_H06003"
        SS &= ",tb2.H06303 As tb2_H06303"
        SS &= ",tb2.H06403 As tb2_H06403"
        SS &= ",tb2.H06503 As tb2_H06503"
        SS &= ",tb2.H06603 As tb2_H06603"
        SS &= ",tb2.H02304 As tb2_H02304"
        SS &= ",tb2.H02404 As tb2_H02404"
        SS &= ",tb2.H02504 As tb2_H02504"
        SS &= ",tb2.H02604 As tb2_H02604"
        SS &= ",tb2.H05304 As tb2_H05304"
        SS &= ",tb2.H05404 As tb2_H05404"
        SS &= ",tb2.H05504 As tb2_H05504"
        SS &= ",tb2.H05604 As tb2_H05604"
        SS &= ",tb2.H05704 As tb2_H05704"
        SS &= ",tb2.H05804 As tb2_H05804"
        SS &= ",tb2.H05904 As tb2_H05904"
        SS &= ",tb2.H06004 As tb2_H06004"
        SS &= ",tb2.H06304 As tb2_H06304"
        SS &= ",tb2.H06404 As tb2_H06404"
        SS &= ",tb2.H06504 As tb2_H06504"
        SS &= ",tb2.H06604 As tb2_H06604"
        SS &= ",tb2.H023I As tb2_H023I"
        SS &= ",tb2.H024I As tb2_H024I"
        SS &= ",tb2.H025I As tb2_H025I"
        SS &= ",tb2.H026I As tb2_H026I"
        SS &= ",tb2.H053I As tb2_H053I"
        SS &= ",tb2.H054I As tb2_H054I"
        SS &= ",tb2.H055I As tb2_H055I"
        SS &= ",tb2.H056I As tb2_H056I"
        SS &= ",tb2.H057I As tb2_H057I"
        SS &= ",tb2.H058I As tb2_H058I"
        SS &= ",tb2.H059I As tb2_H059I"
        SS &= ",tb2.H060I As tb2_H060I"
        SS &= ",tb2.H063I As tb2_H063I"
        SS &= ",tb2.H064I As tb2_H064I"
        SS &= ",tb2.H065I As tb2_H065I"
        SS &= ",tb2.H066I As tb2_H066I"
        SS &= ",tb3.H09301 As tb3_H09301"
        SS &= ",tb3.H09401 As tb3_H09401"
        SS &= ",tb3.H09501 As tb3_H09501"
        SS &= ",tb3.H09601 As tb3_H09601"
        SS &= ",tb3.H11301 As tb3_H11301"
        SS &= ",tb3.H11401 As tb3_H11401"
        SS &= ",tb3.H11501 As tb3_H11501"
        SS &= ",tb3.H11601 As tb3_H11601"
        SS &= ",tb3.H09302 As tb3_H09302"
        SS &= ",tb3.H09402 As tb3_H09402"
        SS &= ",tb3.H09502 As tb3_H09502"
        SS &= ",tb3.H09602 As tb3_H09602"
        SS &= ",tb3.H11302 As tb3_H11302"
        SS &= ",tb3.H11402 As tb3_H11402"
        SS &= ",tb3.H11502 As tb3_H11502"
        SS &= ",tb3.H11602 As tb3_H11602"
        SS &= ",tb3.H09303 As tb3_H09303"
        SS &= ",tb3.H09403 As tb3_H09403"
        SS &= ",tb3.H09503 As tb3_H09503"
        SS &= ",tb3.H09603 As tb3_H09603"
        SS &= ",tb3.H11303 As tb3_H11303"
        SS &= ",tb3.H11403 As tb3_H11403"
        SS &= ",tb3.H11503 As tb3_H11503"
        SS &= ",tb3.H11603 As tb3_H11603"
        SS &= ",tb3.H09304 As tb3_H09304"
        SS &= ",tb3.H09404 As tb3_H09404"
        SS &= ",tb3.H09504 As tb3_H09504"
        SS &= ",tb3.H09604 As tb3_H09604"
        SS &= ",tb3.H11304 As tb3_H11304"
        SS &= ",tb3.H11404 As tb3_H11404"
        SS &= ",tb3.H11504 As tb3_H11504"
        SS &= ",tb3.H11604 As tb3_H11604"
        SS &= ",tb3.H093I As tb3_H093I"
        SS &= ",tb3.H094I As tb3_H094I"
        SS &= ",tb3.H095I As tb3_H095I"
        SS &= ",tb3.H096I As tb3_H096I"
        SS &= ",tb3.H113I As tb3_H113I"
        SS &= ",tb3.H114I As tb3_H114I"
        SS &= ",tb3.H115I As tb3_H115I"
        SS &= ",tb3.H116I As tb3_H116I"
        SS &= " from 様式21HF1 As tb1 "
        SS &= " inner join 様式21HF12 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SS &= " inner join 様式21HF13 As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' tb4 is matched on 年度 and 保険者番号 only (NENDO, HCD), not on 都道府県番号. If tb4 holds several
        ' matching rows for one pair, the tb1 row is returned and written once per match.
        SS &= " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' The year is embedded in quotes with every single quote doubled, so 2023 gives
        ' tb1.年度='2023'. The prefecture goes through Val and is embedded as a bare number: "13"
        ' and "13A" both give 13, and a non-numeric string gives 0.
        SS &= " " & " where " & " tb4.DIV='K' " & "  and  " & " tb4.集計SEL01=1 " & "  and  " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & "  and  " & " tb1.保険者番号<>0 "
        ' Year and prefecture are fixed by the filter, so the file's lines come out in ascending
        ' 保険者番号 order.
        SS &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        基FD021F1国 = False
        ' Code page 932 makes the writer encode the exported text in that code page instead of the
        ' StreamWriter default, UTF-8.
        Dim fi As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append False truncates any existing file at pPATH. This runs outside the Try, so a bad
        ' path reaches the caller without the method-name prefix and leaves OUTCNT and CHKCNT
        ' untouched.
        Dim F As New System.IO.StreamWriter(pPATH, False, fi)
        OPENF = True
        Try
            ' OUTCNT is reset first inside the Try, so the empty-file check and the CHKCNT update
            ' in Finally see only this call's count.
            OUTCNT = 0
            ' If the query throws, RS stays Nothing and OUTCNT stays 0, so Finally closes and
            ' deletes the file just created.
            RS = DBC.ExecuteSql2(SS)
            ' With no rows the file is closed empty here and then deleted in Finally, because
            ' OUTCNT is still 0.
            If RS.HasRows = True Then
                While RS.Read()
                    ' wDate comes from the same pﾈﾝﾄﾞ on every row, so all lines share one year
                    ' field. A date in 2023 gives "23" from ToString("yy"), and Val plus the "00"
                    ' format keep it as 23; 2005 gives "05".
                    Dim wDate As Date = CDate(pﾈﾝﾄﾞ)
                    Dim wHCD As String = ""
                    '保険者番号
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    ' A lookup result of "0" counts as empty. Only a non-empty value other than
                    ' "0" replaces the code; otherwise tb1's own 保険者番号 is used.
                    If wHCD = "0" Then wHCD = ""
                    wHCD = If(wHCD <> "", wHCD, RS("tb1_保険者番号"))
                    ' WW starts with three fields: the two-digit year, 都道府県番号 padded to two digits
                    ' (1 gives 01) and the chosen code padded to three digits (7 gives 007). The
                    ' format pads but never truncates, so 1234 stays 1234, and a non-numeric code
                    ' becomes 000 through Val.
                    WW = ""
                    '対象年度
                    WW = WW & Val(wDate.ToString("yy")).ToString("00")
                    '都道府県番号
                    WW = WW & "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    '保険者番号
                    WW = WW & "," & Val(wHCD).ToString("000")
                    ' Only the first column of each block (H010 with suffix 01 to 04) is quoted. A
                    ' non-empty value is wrapped in double quotes with inner quotes doubled, so
                    ' a"b becomes "a""b"; an empty value leaves nothing between the commas. All
                    ' other fields are appended as they are, so a comma inside one would shift
                    ' every later field.
                    WW = WW & "," & If(RS("tb1_H01001") <> "", """" & RS("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    WW = WW & "," & RS("tb1_H01101")
                    WW = WW & "," & RS("tb1_H01201")
                    WW = WW & "," & RS("tb1_H01301")
                    WW = WW & "," & RS("tb1_H01401")
                    WW = WW & "," & RS("tb1_H01501")
                    WW = WW & "," & RS("tb1_H01601")
                    WW = WW & "," & RS("tb1_H01701")
                    WW = WW & "," & RS("tb1_H01801")
                    WW = WW & "," & RS("tb1_H01901")
                    WW = WW & "," & RS("tb1_H02001")
                    WW = WW & "," & RS("tb1_H02201")
                    ' Each block writes 37 fields in an order that differs from the SELECT list.
                    ' It runs tb1 H010 to H022 (no H021), tb2 H023 to H026, tb3 H093 to H096, tb2
                    ' H053 to H060, tb1 H041, tb2 H063 to H066 and tb3 H113 to H116. The 02, 03
                    ' and 04 blocks repeat this layout.
                    WW = WW & "," & RS("tb2_H02301")
                    WW = WW & "," & RS("tb2_H02401")
                    WW = WW & "," & RS("tb2_H02501")
                    WW = WW & "," & RS("tb2_H02601")
                    WW = WW & "," & RS("tb3_H09301")
                    WW = WW & "," & RS("tb3_H09401")
                    WW = WW & "," & RS("tb3_H09501")
                    WW = WW & "," & RS("tb3_H09601")
                    WW = WW & "," & RS("tb2_H05301")
                    WW = WW & "," & RS("tb2_H05401")
                    WW = WW & "," & RS("tb2_H05501")
                    WW = WW & "," & RS("tb2_H05601")
                    WW = WW & "," & RS("tb2_H05701")
                    WW = WW & "," & RS("tb2_H05801")
                    WW = WW & "," & RS("tb2_H05901")
                    WW = WW & "," & RS("tb2_H06001")
                    WW = WW & "," & RS("tb1_H04101")
                    WW = WW & "," & RS("tb2_H06301")
                    WW = WW & "," & RS("tb2_H06401")
                    WW = WW & "," & RS("tb2_H06501")
                    WW = WW & "," & RS("tb2_H06601")
                    WW = WW & "," & RS("tb3_H11301")
                    WW = WW & "," & RS("tb3_H11401")
                    WW = WW & "," & RS("tb3_H11501")
                    WW = WW & "," & RS("tb3_H11601")
                    WW = WW & "," & If(RS("tb1_H01002") <> "", """" & RS("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    WW = WW & "," & RS("tb1_H01102")
                    WW = WW & "," & RS("tb1_H01202")
                    WW = WW & "," & RS("tb1_H01302")
                    WW = WW & "," & RS("tb1_H01402")
                    WW = WW & "," & RS("tb1_H01502")
                    WW = WW & "," & RS("tb1_H01602")
                    WW = WW & "," & RS("tb1_H01702")
                    WW = WW & "," & RS("tb1_H01802")
                    WW = WW & "," & RS("tb1_H01902")
                    WW = WW & "," & RS("tb1_H02002")
                    WW = WW & "," & RS("tb1_H02202")
                    WW = WW & "," & RS("tb2_H02302")
                    WW = WW & "," & RS("tb2_H02402")
                    WW = WW & "," & RS("tb2_H02502")
                    WW = WW & "," & RS("tb2_H02602")
                    WW = WW & "," & RS("tb3_H09302")
                    WW = WW & "," & RS("tb3_H09402")
                    WW = WW & "," & RS("tb3_H09502")
                    WW = WW & "," & RS("tb3_H09602")
                    WW = WW & "," & RS("tb2_H05302")
                    WW = WW & "," & RS("tb2_H05402")
                    WW = WW & "," & RS("tb2_H05502")
                    WW = WW & "," & RS("tb2_H05602")
                    WW = WW & "," & RS("tb2_H05702")
                    WW = WW & "," & RS("tb2_H05802")
                    WW = WW & "," & RS("tb2_H05902")
                    WW = WW & "," & RS("tb2_H06002")
                    WW = WW & "," & RS("tb1_H04102")
                    WW = WW & "," & RS("tb2_H06302")
                    WW = WW & "," & RS("tb2_H06402")
                    WW = WW & "," & RS("tb2_H06502")
                    WW = WW & "," & RS("tb2_H06602")
                    WW = WW & "," & RS("tb3_H11302")
                    WW = WW & "," & RS("tb3_H11402")
                    WW = WW & "," & RS("tb3_H11502")
                    WW = WW & "," & RS("tb3_H11602")
                    WW = WW & "," & If(RS("tb1_H01003") <> "", """" & RS("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    WW = WW & "," & RS("tb1_H01103")
                    WW = WW & "," & RS("tb1_H01203")
                    WW = WW & "," & RS("tb1_H01303")
                    WW = WW & "," & RS("tb1_H01403")
                    WW = WW & "," & RS("tb1_H01503")
                    WW = WW & "," & RS("tb1_H01603")
                    WW = WW & "," & RS("tb1_H01703")
                    WW = WW & "," & RS("tb1_H01803")
                    WW = WW & "," & RS("tb1_H01903")
                    WW = WW & "," & RS("tb1_H02003")
                    WW = WW & "," & RS("tb1_H02203")
                    WW = WW & "," & RS("tb2_H02303")
                    WW = WW & "," & RS("tb2_H02403")
                    WW = WW & "," & RS("tb2_H02503")
                    WW = WW & "," & RS("tb2_H02603")
                    WW = WW & "," & RS("tb3_H09303")
                    WW = WW & "," & RS("tb3_H09403")
                    WW = WW & "," & RS("tb3_H09503")
                    WW = WW & "," & RS("tb3_H09603")
                    WW = WW & "," & RS("tb2_H05303")
                    WW = WW & "," & RS("tb2_H05403")
                    WW = WW & "," & RS("tb2_H05503")
                    WW = WW & "," & RS("tb2_H05603")
                    WW = WW & "," & RS("tb2_H05703")
                    WW = WW & "," & RS("tb2_H05803")
                    WW = WW & "," & RS("tb2_H05903")
                    WW = WW & "," & RS("tb2_H06003")
                    WW = WW & "," & RS("tb1_H04103")
                    WW = WW & "," & RS("tb2_H06303")
                    WW = WW & "," & RS("tb2_H06403")
                    WW = WW & "," & RS("tb2_H06503")
                    WW = WW & "," & RS("tb2_H06603")
                    WW = WW & "," & RS("tb3_H11303")
                    WW = WW & "," & RS("tb3_H11403")
                    WW = WW & "," & RS("tb3_H11503")
                    WW = WW & "," & RS("tb3_H11603")
                    WW = WW & "," & If(RS("tb1_H01004") <> "", """" & RS("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    WW = WW & "," & RS("tb1_H01104")
                    WW = WW & "," & RS("tb1_H01204")
                    WW = WW & "," & RS("tb1_H01304")
                    WW = WW & "," & RS("tb1_H01404")
                    WW = WW & "," & RS("tb1_H01504")
                    WW = WW & "," & RS("tb1_H01604")
                    WW = WW & "," & RS("tb1_H01704")
                    WW = WW & "," & RS("tb1_H01804")
                    WW = WW & "," & RS("tb1_H01904")
                    WW = WW & "," & RS("tb1_H02004")
                    WW = WW & "," & RS("tb1_H02204")
                    WW = WW & "," & RS("tb2_H02304")
                    WW = WW & "," & RS("tb2_H02404")
                    WW = WW & "," & RS("tb2_H02504")
                    WW = WW & "," & RS("tb2_H02604")
                    WW = WW & "," & RS("tb3_H09304")
                    WW = WW & "," & RS("tb3_H09404")
                    WW = WW & "," & RS("tb3_H09504")
                    WW = WW & "," & RS("tb3_H09604")
                    WW = WW & "," & RS("tb2_H05304")
                    WW = WW & "," & RS("tb2_H05404")
                    WW = WW & "," & RS("tb2_H05504")
                    WW = WW & "," & RS("tb2_H05604")
                    WW = WW & "," & RS("tb2_H05704")
                    WW = WW & "," & RS("tb2_H05804")
                    WW = WW & "," & RS("tb2_H05904")
                    WW = WW & "," & RS("tb2_H06004")
                    WW = WW & "," & RS("tb1_H04104")
                    WW = WW & "," & RS("tb2_H06304")
                    WW = WW & "," & RS("tb2_H06404")
                    WW = WW & "," & RS("tb2_H06504")
                    WW = WW & "," & RS("tb2_H06604")
                    WW = WW & "," & RS("tb3_H11304")
                    WW = WW & "," & RS("tb3_H11404")
                    WW = WW & "," & RS("tb3_H11504")
                    WW = WW & "," & RS("tb3_H11604")
                    ' Last come the 35 columns ending in I, in the same interleave but with none
                    ' for H010 or H041. Each line therefore holds 3 + 4 × 37 + 35 = 186 fields,
                    ' and every selected column except tb1's three keys appears exactly once.
                    WW = WW & "," & RS("tb1_H011I")
                    WW = WW & "," & RS("tb1_H012I")
                    WW = WW & "," & RS("tb1_H013I")
                    WW = WW & "," & RS("tb1_H014I")
                    WW = WW & "," & RS("tb1_H015I")
                    WW = WW & "," & RS("tb1_H016I")
                    WW = WW & "," & RS("tb1_H017I")
                    WW = WW & "," & RS("tb1_H018I")
                    WW = WW & "," & RS("tb1_H019I")
                    WW = WW & "," & RS("tb1_H020I")
                    WW = WW & "," & RS("tb1_H022I")
                    WW = WW & "," & RS("tb2_H023I")
                    WW = WW & "," & RS("tb2_H024I")
                    WW = WW & "," & RS("tb2_H025I")
                    WW = WW & "," & RS("tb2_H026I")
                    WW = WW & "," & RS("tb3_H093I")
                    WW = WW & "," & RS("tb3_H094I")
                    WW = WW & "," & RS("tb3_H095I")
                    WW = WW & "," & RS("tb3_H096I")
                    WW = WW & "," & RS("tb2_H053I")
                    WW = WW & "," & RS("tb2_H054I")
                    WW = WW & "," & RS("tb2_H055I")
                    WW = WW & "," & RS("tb2_H056I")
                    WW = WW & "," & RS("tb2_H057I")
                    WW = WW & "," & RS("tb2_H058I")
                    WW = WW & "," & RS("tb2_H059I")
                    WW = WW & "," & RS("tb2_H060I")
                    WW = WW & "," & RS("tb2_H063I")
                    WW = WW & "," & RS("tb2_H064I")
                    WW = WW & "," & RS("tb2_H065I")
                    WW = WW & "," & RS("tb2_H066I")
                    WW = WW & "," & RS("tb3_H113I")
                    WW = WW & "," & RS("tb3_H114I")
                    WW = WW & "," & RS("tb3_H115I")
                    WW = WW & "," & RS("tb3_H116I")
                    ' The text written is what CNM_CUT returns for the whole assembled line, not
                    ' WW itself.
                    F.WriteLine(CNM_CUT(WW))
                    ' OUTCNT counts lines written; Finally uses it both to decide on deletion and
                    ' to add to CHKCNT.
                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the buffered lines before success is reported, and clearing
            ' OPENF stops Finally from closing F again.
            F.Close()
            OPENF = False
            基FD021F1国 = True
        Catch ex As Exception
            ' Any failure inside the Try is rethrown with the method name prefixed to the message
            ' and the original kept as InnerException. That includes CDate rejecting pﾈﾝﾄﾞ and a
            ' RS(...) alias that the query did not return.
            Throw New Exception("基FD021F1国 " & ex.Message, ex)
        Finally
            ' OPENF is still True only if something threw before the normal close finished.
            ' Closing then flushes the lines already written.
            If OPENF = True Then
                F.Close()
            End If
            ' A call that wrote no line deletes the file, even after a failure. Otherwise CHKCNT
            ' grows by OUTCNT even if an exception cut the file short: 12 lines followed by a
            ' failure on row 13 adds 12 and keeps the 12-line file.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, on both success and failure, and only if the query got
            ' far enough to return one.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
    End Function

End Class
