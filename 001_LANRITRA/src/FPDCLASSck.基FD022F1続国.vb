' Exports one CSV line per insurer for a given year and prefecture into a Shift_JIS text file,
' built from three inner-joined 様式22 tables and filtered through the 県集計保険者 selection table. One
' SQL string aliases every column with a table prefix, so the loop can read each field by name
' whatever its position in the SELECT. For each row, the insurer number may be replaced by a
' mapped number from 保険者マスタ, and the line goes through CNM_CUT before it is written. The shared
' counter OUTCNT decides two things at the end: whether the output file is deleted, and how much
' is added to CHKCNT. This holds on both the success path and the error path.
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True after writing every row. Any failure inside the Try is rethrown with the method
    ''' name prefixed, so False is never returned. pPATH is overwritten, not appended to. pﾈﾝﾄﾞ must
    ''' be a string that converts to a Date, because each row converts it to one. pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ is
    ''' read numerically with Val.
    ''' </summary>
    Public Function 基FD022F1続国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLSTR As String
        Dim strLine As String
        ' True from the moment the writer is opened until the success path has closed it. Finally
        ' uses it to close the writer only when an exception skipped the normal Close.
        Dim hfg_ok_flg As Boolean = False
        SQLSTR = ""
        ' Each column gets an alias with its table prefix (tb1_, tb2_, tb3_), and the loop below
        ' reads values only through these aliases. Adding or renaming a selected column therefore
        ' needs a matching dr("alias") change, or the lookup fails at run time.
        SQLSTR = "select "
        SQLSTR += " tb1.年度 As tb1_年度"
        SQLSTR += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR += ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR += ",tb1.H01001 As tb1_H01001"
        SQLSTR += ",tb1.H01101 As tb1_H01101"
        SQLSTR += ",tb1.H01201 As tb1_H01201"
        SQLSTR += ",tb1.H01301 As tb1_H01301"
        SQLSTR += ",tb1.H01401 As tb1_H01401"
        SQLSTR += ",tb1.H01501 As tb1_H01501"
        SQLSTR += ",tb1.H01601 As tb1_H01601"
        SQLSTR += ",tb1.H01701 As tb1_H01701"
        SQLSTR += ",tb1.H01801 As tb1_H01801"
        SQLSTR += ",tb1.H01901 As tb1_H01901"
        SQLSTR += ",tb1.H02001 As tb1_H02001"
        SQLSTR += ",tb1.H02201 As tb1_H02201"
        SQLSTR += ",tb1.H04101 As tb1_H04101"
        SQLSTR += ",tb1.H01002 As tb1_H01002"
        SQLSTR += ",tb1.H01102 As tb1_H01102"
        SQLSTR += ",tb1.H01202 As tb1_H01202"
        SQLSTR += ",tb1.H01302 As tb1_H01302"
        SQLSTR += ",tb1.H01402 As tb1_H01402"
        SQLSTR += ",tb1.H01502 As tb1_H01502"
        SQLSTR += ",tb1.H01602 As tb1_H01602"
        SQLSTR += ",tb1.H01702 As tb1_H01702"
        SQLSTR += ",tb1.H01802 As tb1_H01802"
        SQLSTR += ",tb1.H01902 As tb1_H01902"
        SQLSTR += ",tb1.H02002 As tb1_H02002"
        SQLSTR += ",tb1.H02202 As tb1_H02202"
        SQLSTR += ",tb1.H04102 As tb1_H04102"
        SQLSTR += ",tb1.H01003 As tb1_H01003"
        SQLSTR += ",tb1.H01103 As tb1_H01103"
        SQLSTR += ",tb1.H01203 As tb1_H01203"
        SQLSTR += ",tb1.H01303 As tb1_H01303"
        SQLSTR += ",tb1.H01403 As tb1_H01403"
        SQLSTR += ",tb1.H01503 As tb1_H01503"
        SQLSTR += ",tb1.H01603 As tb1_H01603"
        SQLSTR += ",tb1.H01703 As tb1_H01703"
        SQLSTR += ",tb1.H01803 As tb1_H01803"
        SQLSTR += ",tb1.H01903 As tb1_H01903"
        SQLSTR += ",tb1.H02003 As tb1_H02003"
        SQLSTR += ",tb1.H02203 As tb1_H02203"
        SQLSTR += ",tb1.H04103 As tb1_H04103"
        SQLSTR += ",tb1.H01004 As tb1_H01004"
        SQLSTR += ",tb1.H01104 As tb1_H01104"
        SQLSTR += ",tb1.H01204 As tb1_H01204"
        SQLSTR += ",tb1.H01304 As tb1_H01304"
        SQLSTR += ",tb1.H01404 As tb1_H01404"
        SQLSTR += ",tb1.H01504 As tb1_H01504"
        SQLSTR += ",tb1.H01604 As tb1_H01604"
        SQLSTR += ",tb1.H01704 As tb1_H01704"
        SQLSTR += ",tb1.H01804 As tb1_H01804"
        SQLSTR += ",tb1.H01904 As tb1_H01904"
        SQLSTR += ",tb1.H02004 As tb1_H02004"
        SQLSTR += ",tb1.H02204 As tb1_H02204"
        SQLSTR += ",tb1.H04104 As tb1_H04104"
        SQLSTR += ",tb1.H011I As tb1_H011I"
        SQLSTR += ",tb1.H012I As tb1_H012I"
        SQLSTR += ",tb1.H013I As tb1_H013I"
        SQLSTR += ",tb1.H014I As tb1_H014I"
        SQLSTR += ",tb1.H015I As tb1_H015I"
        SQLSTR += ",tb1.H016I As tb1_H016I"
        SQLSTR += ",tb1.H017I As tb1_H017I"
        SQLSTR += ",tb1.H018I As tb1_H018I"
        SQLSTR += ",tb1.H019I As tb1_H019I"
        SQLSTR += ",tb1.H020I As tb1_H020I"
        SQLSTR += ",tb1.H022I As tb1_H022I"
        SQLSTR += ",tb2.H02301 As tb2_H02301"
        SQLSTR += ",tb2.H02401 As tb2_H02401"
        SQLSTR += ",tb2.H02501 As tb2_H02501"
        SQLSTR += ",tb2.H02601 As tb2_H02601"
        SQLSTR += ",tb2.H05301 As tb2_H05301"
        SQLSTR += ",tb2.H05401 As tb2_H05401"
        SQLSTR += ",tb2.H05501 As tb2_H05501"
        SQLSTR += ",tb2.H05601 As tb2_H05601"
        SQLSTR += ",tb2.H05701 As tb2_H05701"
        SQLSTR += ",tb2.H05801 As tb2_H05801"
        SQLSTR += ",tb2.H05901 As tb2_H05901"
        SQLSTR += ",tb2.H06001 As tb2_H06001"
        SQLSTR += ",tb2.H06301 As tb2_H06301"
        SQLSTR += ",tb2.H06401 As tb2_H06401"
        SQLSTR += ",tb2.H06501 As tb2_H06501"
        SQLSTR += ",tb2.H06601 As tb2_H06601"
        SQLSTR += ",tb2.H02302 As tb2_H02302"
        SQLSTR += ",tb2.H02402 As tb2_H02402"
        SQLSTR += ",tb2.H02502 As tb2_H02502"
        SQLSTR += ",tb2.H02602 As tb2_H02602"
        SQLSTR += ",tb2.H05302 As tb2_H05302"
        SQLSTR += ",tb2.H05402 As tb2_H05402"
        SQLSTR += ",tb2.H05502 As tb2_H05502"
        SQLSTR += ",tb2.H05602 As tb2_H05602"
        SQLSTR += ",tb2.H05702 As tb2_H05702"
        SQLSTR += ",tb2.H05802 As tb2_H05802"
        SQLSTR += ",tb2.H05902 As tb2_H05902"
        SQLSTR += ",tb2.H06002 As tb2_H06002"
        SQLSTR += ",tb2.H06302 As tb2_H06302"
        SQLSTR += ",tb2.H06402 As tb2_H06402"
        SQLSTR += ",tb2.H06502 As tb2_H06502"
        SQLSTR += ",tb2.H06602 As tb2_H06602"
        SQLSTR += ",tb2.H02303 As tb2_H02303"
        SQLSTR += ",tb2.H02403 As tb2_H02403"
        SQLSTR += ",tb2.H02503 As tb2_H02503"
        SQLSTR += ",tb2.H02603 As tb2_H02603"
        SQLSTR += ",tb2.H05303 As tb2_H05303"
        SQLSTR += ",tb2.H05403 As tb2_H05403"
        SQLSTR += ",tb2.H05503 As tb2_H05503"
        SQLSTR += ",tb2.H05603 As tb2_H05603"
        SQLSTR += ",tb2.H05703 As tb2_H05703"
        SQLSTR += ",tb2.H05803 As tb2_H05803"
        SQLSTR += ",tb2.H05903 As tb2_H05903"
        SQLSTR += ",tb2.H06003 As tb2_H06003"
        SQLSTR += ",tb2.H06303 As tb2_H06303"
        SQLSTR += ",tb2.H06403 As tb2_H06403"
        SQLSTR += ",tb2.H06503 As tb2_H06503"
        SQLSTR += ",tb2.H06603 As tb2_H06603"
        SQLSTR += ",tb2.H02304 As tb2_H02304"
        SQLSTR += ",tb2.H02404 As tb2_H02404"
        SQLSTR += ",tb2.H02504 As tb2_H02504"
        SQLSTR += ",tb2.H02604 As tb2_H02604"
        SQLSTR += ",tb2.H05304 As tb2_H05304"
        SQLSTR += ",tb2.H05404 As tb2_H05404"
        SQLSTR += ",tb2.H05504 As tb2_H05504"
        SQLSTR += ",tb2.H05604 As tb2_H05604"
        SQLSTR += ",tb2.H05704 As tb2_H05704"
        SQLSTR += ",tb2.H05804 As tb2_H05804"
        SQLSTR += ",tb2.H05904 As tb2_H05904"
        SQLSTR += ",tb2.H06004 As tb2_H06004"
        SQLSTR += ",tb2.H06304 As tb2_H06304"
        SQLSTR += ",tb2.H06404 As tb2_H06404"
        SQLSTR += ",tb2.H06504 As tb2_H06504"
        SQLSTR += ",tb2.H06604 As tb2_H06604"
        SQLSTR += ",tb2.H023I As tb2_H023I"
        SQLSTR += ",tb2.H024I As tb2_H024I"
        SQLSTR += ",tb2.H025I As tb2_H025I"
        SQLSTR += ",tb2.H026I As tb2_H026I"
        SQLSTR += ",tb2.H053I As tb2_H053I"
        SQLSTR += ",tb2.H054I As tb2_H054I"
        SQLSTR += ",tb2.H055I As tb2_H055I"
        SQLSTR += ",tb2.H056I As tb2_H056I"
        SQLSTR += ",tb2.H057I As tb2_H057I"
        SQLSTR += ",tb2.H058I As tb2_H058I"
        SQLSTR += ",tb2.H059I As tb2_H059I"
        SQLSTR += ",tb2.H060I As tb2_H060I"
        SQLSTR += ",tb2.H063I As tb2_H063I"
        SQLSTR += ",tb2.H064I As tb2_H064I"
        SQLSTR += ",tb2.H065I As tb2_H065I"
        SQLSTR += ",tb2.H066I As tb2_H066I"

        ' tb3 supplies the H093–H096 and H113–H116 groups, in the same five variants as tb2.
        SQLSTR += ",tb3.H09301 As tb3_H09301"
        SQLSTR += ",tb3.H09401 As tb3_H09401"
        SQLSTR += ",tb3.H09501 As tb3_H09501"
        SQLSTR += ",tb3.H09601 As tb3_H09601"
        SQLSTR += ",tb3.H11301 As tb3_H11301"
        SQLSTR += ",tb3.H11401 As tb3_H11401"
        SQLSTR += ",tb3.H11501 As tb3_H11501"
        SQLSTR += ",tb3.H11601 As tb3_H11601"
        SQLSTR += ",tb3.H09302 As tb3_H09302"
        SQLSTR += ",tb3.H09402 As tb3_H09402"
        SQLSTR += ",tb3.H09502 As tb3_H09502"
        SQLSTR += ",tb3.H09602 As tb3_H09602"
        SQLSTR += ",tb3.H11302 As tb3_H11302"
        SQLSTR += ",tb3.H11402 As tb3_H11402"
        SQLSTR += ",tb3.H11502 As tb3_H11502"
        SQLSTR += ",tb3.H11602 As tb3_H11602"
        SQLSTR += ",tb3.H09303 As tb3_H09303"
        SQLSTR += ",tb3.H09403 As tb3_H09403"
        SQLSTR += ",tb3.H09503 As tb3_H09503"
        SQLSTR += ",tb3.H09603 As tb3_H09603"
        SQLSTR += ",tb3.H11303 As tb3_H11303"
        SQLSTR += ",tb3.H11403 As tb3_H11403"
        SQLSTR += ",tb3.H11503 As tb3_H11503"
        SQLSTR += ",tb3.H11603 As tb3_H11603"
        SQLSTR += ",tb3.H09304 As tb3_H09304"
        SQLSTR += ",tb3.H09404 As tb3_H09404"
        SQLSTR += ",tb3.H09504 As tb3_H09504"
        SQLSTR += ",tb3.H09604 As tb3_H09604"
        SQLSTR += ",tb3.H11304 As tb3_H11304"
        SQLSTR += ",tb3.H11404 As tb3_H11404"
        SQLSTR += ",tb3.H11504 As tb3_H11504"
        SQLSTR += ",tb3.H11604 As tb3_H11604"
        SQLSTR += ",tb3.H093I As tb3_H093I"
        SQLSTR += ",tb3.H094I As tb3_H094I"
        SQLSTR += ",tb3.H095I As tb3_H095I"
        SQLSTR += ",tb3.H096I As tb3_H096I"
        SQLSTR += ",tb3.H113I As tb3_H113I"
        SQLSTR += ",tb3.H114I As tb3_H114I"
        SQLSTR += ",tb3.H115I As tb3_H115I"
        SQLSTR += ",tb3.H116I As tb3_H116I"

        ' The inner joins mean an insurer is exported only when all three 様式22 tables have a row
        ' with the same year, prefecture and insurer number. The 県集計保険者 join matches on year and
        ' insurer number only, not prefecture, so every matching tb4 row repeats the output line.
        SQLSTR += " from 様式22HF1N As tb1 "
        SQLSTR += " inner join 様式22HF12N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQLSTR += " inner join 様式22HF13N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        SQLSTR += " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture goes
        ' through Val, so "13" gives 13 and a non-numeric string gives 0. Rows with insurer number
        ' 0 are excluded, and only tb4 rows with DIV 'K' and 集計SEL01 = 1 are included.
        SQLSTR += "  where  tb4.DIV='K'   and   tb4.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' The file lines come out sorted by year, prefecture and insurer number. Within one call,
        ' year and prefecture are fixed, so the insurer number effectively sets the order.
        SQLSTR += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        基FD022F1続国 = False
        ' Code page 932 is Shift_JIS, so the output file is written in that encoding.
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created before the Try, so a failure to open pPATH propagates unwrapped,
        ' and the Finally cleanup (file delete, CHKCNT update) does not run for it. Passing False
        ' overwrites any existing file.
        Dim objStreamWriter As StreamWriter = New StreamWriter(pPATH, False, objEncoding)
        hfg_ok_flg = True
        Try
            ' OUTCNT is a class-level counter, reset here so it counts only this call's lines.
            ' Finally depends on it after the loop.
            OUTCNT = 0
            ' The reader returned here is the one disposed in Finally. A null return would fail at
            ' HasRows and be rethrown through the Catch.
            dr = DBC.ExecuteSql2(SQLSTR)
            ' With no rows, the loop is skipped and OUTCNT stays 0, so Finally deletes the freshly
            ' created empty file.
            If dr.HasRows Then
                Do While dr.Read
                    ' This implicit String-to-Date conversion is repeated for every row. An
                    ' unconvertible year string throws on the first row, before anything is
                    ' written.
                    Dim MyNendo As Date = pﾈﾝﾄﾞ
                    ' Looks up the OLDHCD of 保険者マスタ where HCD equals this row's insurer number. A
                    ' non-empty result, other than "0", replaces the number written to the file.
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    ' "0" is treated the same as no mapping, so a zero never replaces a real
                    ' insurer number.
                    If NEWHCD = "0" Then NEWHCD = ""
                    ' Falls back to the row's own insurer number when no mapping applies.
                    Dim MyHcd As String = If(NEWHCD <> "", NEWHCD, dr("tb1_保険者番号"))

                    strLine = ""
                    ' Writes the last two digits of the year. For example, a year string
                    ' converting to 2023-04-01 gives "23".
                    strLine += Val(MyNendo.ToString("yy")).ToString("00")
                    ' Writes the prefecture zero-padded to two digits. For example, 7 becomes
                    ' "07"; values of 100 or more keep all their digits.
                    strLine += "," & Val(dr("tb1_都道府県番号")).ToString("00")
                    ' Writes the insurer number, mapped or original, zero-padded to three digits.
                    ' For example, "45" becomes "045" and "1234" stays "1234". A non-numeric value
                    ' gives "000".
                    strLine += "," & Val(MyHcd).ToString("000")
                    ' The first field of each block is the only quoted one. Non-empty text is
                    ' wrapped in double quotes with any embedded quote doubled, so ab"c becomes
                    ' "ab""c". Empty text leaves an empty field.
                    strLine += "," & If(dr("tb1_H01001") <> "", """" & dr("tb1_H01001").ToString().Replace("""", """""") & """", "")

                    ' The remaining fields are appended unquoted, in a group order that differs
                    ' from the SELECT. The order is tb1 H011–H022, tb2 H023–H026, tb3 H093–H096,
                    ' tb2 H053–H060, tb1 H041, tb2 H063–H066, then tb3 H113–H116. With the text
                    ' field, each numbered block has 37 fields.
                    strLine += "," & dr("tb1_H01101")
                    strLine += "," & dr("tb1_H01201")
                    strLine += "," & dr("tb1_H01301")
                    strLine += "," & dr("tb1_H01401")
                    strLine += "," & dr("tb1_H01501")
                    strLine += "," & dr("tb1_H01601")
                    strLine += "," & dr("tb1_H01701")
                    strLine += "," & dr("tb1_H01801")
                    strLine += "," & dr("tb1_H01901")
                    strLine += "," & dr("tb1_H02001")
                    strLine += "," & dr("tb1_H02201")
                    strLine += "," & dr("tb2_H02301")
                    strLine += "," & dr("tb2_H02401")
                    strLine += "," & dr("tb2_H02501")
                    strLine += "," & dr("tb2_H02601")
                    strLine += "," & dr("tb3_H09301")
                    strLine += "," & dr("tb3_H09401")
                    strLine += "," & dr("tb3_H09501")
                    strLine += "," & dr("tb3_H09601")
                    strLine += "," & dr("tb2_H05301")
                    strLine += "," & dr("tb2_H05401")
                    strLine += "," & dr("tb2_H05501")
                    strLine += "," & dr("tb2_H05601")
                    strLine += "," & dr("tb2_H05701")
                    strLine += "," & dr("tb2_H05801")
                    strLine += "," & dr("tb2_H05901")
                    strLine += "," & dr("tb2_H06001")
                    strLine += "," & dr("tb1_H04101")
                    strLine += "," & dr("tb2_H06301")
                    strLine += "," & dr("tb2_H06401")
                    strLine += "," & dr("tb2_H06501")
                    strLine += "," & dr("tb2_H06601")
                    strLine += "," & dr("tb3_H11301")
                    strLine += "," & dr("tb3_H11401")
                    strLine += "," & dr("tb3_H11501")
                    strLine += "," & dr("tb3_H11601")

                    ' The second block repeats the exact 37-field layout of the first, using the
                    ' 02-suffixed columns. Keep the four blocks in step when changing the layout.
                    strLine += "," & If(dr("tb1_H01002") <> "", """" & dr("tb1_H01002").ToString().Replace("""", """""") & """", "")

                    strLine += "," & dr("tb1_H01102")
                    strLine += "," & dr("tb1_H01202")
                    strLine += "," & dr("tb1_H01302")
                    strLine += "," & dr("tb1_H01402")
                    strLine += "," & dr("tb1_H01502")
                    strLine += "," & dr("tb1_H01602")
                    strLine += "," & dr("tb1_H01702")
                    strLine += "," & dr("tb1_H01802")
                    strLine += "," & dr("tb1_H01902")
                    strLine += "," & dr("tb1_H02002")
                    strLine += "," & dr("tb1_H02202")
                    strLine += "," & dr("tb2_H02302")
                    strLine += "," & dr("tb2_H02402")
                    strLine += "," & dr("tb2_H02502")
                    strLine += "," & dr("tb2_H02602")
                    strLine += "," & dr("tb3_H09302")
                    strLine += "," & dr("tb3_H09402")
                    strLine += "," & dr("tb3_H09502")
                    strLine += "," & dr("tb3_H09602")
                    strLine += "," & dr("tb2_H05302")
                    strLine += "," & dr("tb2_H05402")
                    strLine += "," & dr("tb2_H05502")
                    strLine += "," & dr("tb2_H05602")
                    strLine += "," & dr("tb2_H05702")
                    strLine += "," & dr("tb2_H05802")
                    strLine += "," & dr("tb2_H05902")
                    strLine += "," & dr("tb2_H06002")
                    strLine += "," & dr("tb1_H04102")
                    strLine += "," & dr("tb2_H06302")
                    strLine += "," & dr("tb2_H06402")
                    strLine += "," & dr("tb2_H06502")
                    strLine += "," & dr("tb2_H06602")
                    strLine += "," & dr("tb3_H11302")
                    strLine += "," & dr("tb3_H11402")
                    strLine += "," & dr("tb3_H11502")
                    strLine += "," & dr("tb3_H11602")

                    ' Third block, with the same 37-field layout using the 03-suffixed columns.
                    strLine += "," & If(dr("tb1_H01003") <> "", """" & dr("tb1_H01003").ToString().Replace("""", """""") & """", "")

                    strLine += "," & dr("tb1_H01103")
                    strLine += "," & dr("tb1_H01203")
                    strLine += "," & dr("tb1_H01303")
                    strLine += "," & dr("tb1_H01403")
                    strLine += "," & dr("tb1_H01503")
                    strLine += "," & dr("tb1_H01603")
                    strLine += "," & dr("tb1_H01703")
                    strLine += "," & dr("tb1_H01803")
                    strLine += "," & dr("tb1_H01903")
                    strLine += "," & dr("tb1_H02003")
                    strLine += "," & dr("tb1_H02203")
                    strLine += "," & dr("tb2_H02303")
                    strLine += "," & dr("tb2_H02403")
                    strLine += "," & dr("tb2_H02503")
                    strLine += "," & dr("tb2_H02603")
                    strLine += "," & dr("tb3_H09303")
                    strLine += "," & dr("tb3_H09403")
                    strLine += "," & dr("tb3_H09503")
                    strLine += "," & dr("tb3_H09603")
                    strLine += "," & dr("tb2_H05303")
                    strLine += "," & dr("tb2_H05403")
                    strLine += "," & dr("tb2_H05503")
                    strLine += "," & dr("tb2_H05603")
                    strLine += "," & dr("tb2_H05703")
                    strLine += "," & dr("tb2_H05803")
                    strLine += "," & dr("tb2_H05903")
                    strLine += "," & dr("tb2_H06003")
                    strLine += "," & dr("tb1_H04103")
                    strLine += "," & dr("tb2_H06303")
                    strLine += "," & dr("tb2_H06403")
                    strLine += "," & dr("tb2_H06503")
                    strLine += "," & dr("tb2_H06603")
                    strLine += "," & dr("tb3_H11303")
                    strLine += "," & dr("tb3_H11403")
                    strLine += "," & dr("tb3_H11503")
                    strLine += "," & dr("tb3_H11603")

                    ' Fourth block, with the same layout using the 04-suffixed columns.
                    strLine += "," & If(dr("tb1_H01004") <> "", """" & dr("tb1_H01004").ToString().Replace("""", """""") & """", "")

                    strLine += "," & dr("tb1_H01104")
                    strLine += "," & dr("tb1_H01204")
                    strLine += "," & dr("tb1_H01304")
                    strLine += "," & dr("tb1_H01404")
                    strLine += "," & dr("tb1_H01504")
                    strLine += "," & dr("tb1_H01604")
                    strLine += "," & dr("tb1_H01704")
                    strLine += "," & dr("tb1_H01804")
                    strLine += "," & dr("tb1_H01904")
                    strLine += "," & dr("tb1_H02004")
                    strLine += "," & dr("tb1_H02204")
                    strLine += "," & dr("tb2_H02304")
                    strLine += "," & dr("tb2_H02404")
                    strLine += "," & dr("tb2_H02504")
                    strLine += "," & dr("tb2_H02604")
                    strLine += "," & dr("tb3_H09304")
                    strLine += "," & dr("tb3_H09404")
                    strLine += "," & dr("tb3_H09504")
                    strLine += "," & dr("tb3_H09604")
                    strLine += "," & dr("tb2_H05304")
                    strLine += "," & dr("tb2_H05404")
                    strLine += "," & dr("tb2_H05504")
                    strLine += "," & dr("tb2_H05604")
                    strLine += "," & dr("tb2_H05704")
                    strLine += "," & dr("tb2_H05804")
                    strLine += "," & dr("tb2_H05904")
                    strLine += "," & dr("tb2_H06004")
                    strLine += "," & dr("tb1_H04104")
                    strLine += "," & dr("tb2_H06304")
                    strLine += "," & dr("tb2_H06404")
                    strLine += "," & dr("tb2_H06504")
                    strLine += "," & dr("tb2_H06604")
                    strLine += "," & dr("tb3_H11304")
                    strLine += "," & dr("tb3_H11404")
                    strLine += "," & dr("tb3_H11504")
                    strLine += "," & dr("tb3_H11604")

                    strLine += "," & dr("tb1_H011I")
                    strLine += "," & dr("tb1_H012I")
                    strLine += "," & dr("tb1_H013I")
                    strLine += "," & dr("tb1_H014I")
                    strLine += "," & dr("tb1_H015I")
                    strLine += "," & dr("tb1_H016I")
                    strLine += "," & dr("tb1_H017I")
                    strLine += "," & dr("tb1_H018I")
                    strLine += "," & dr("tb1_H019I")
                    strLine += "," & dr("tb1_H020I")
                    strLine += "," & dr("tb1_H022I")
                    strLine += "," & dr("tb2_H023I")
                    strLine += "," & dr("tb2_H024I")
                    strLine += "," & dr("tb2_H025I")
                    strLine += "," & dr("tb2_H026I")
                    strLine += "," & dr("tb3_H093I")
                    strLine += "," & dr("tb3_H094I")
                    strLine += "," & dr("tb3_H095I")
                    strLine += "," & dr("tb3_H096I")
                    strLine += "," & dr("tb2_H053I")
                    strLine += "," & dr("tb2_H054I")
                    strLine += "," & dr("tb2_H055I")
                    strLine += "," & dr("tb2_H056I")
                    strLine += "," & dr("tb2_H057I")
                    strLine += "," & dr("tb2_H058I")
                    strLine += "," & dr("tb2_H059I")
                    strLine += "," & dr("tb2_H060I")
                    strLine += "," & dr("tb2_H063I")
                    strLine += "," & dr("tb2_H064I")
                    strLine += "," & dr("tb2_H065I")
                    strLine += "," & dr("tb2_H066I")
                    strLine += "," & dr("tb3_H113I")
                    strLine += "," & dr("tb3_H114I")
                    strLine += "," & dr("tb3_H115I")
                    strLine += "," & dr("tb3_H116I")
                    ' The whole assembled line passes through CNM_CUT before it is written, and
                    ' OUTCNT counts only lines that reached WriteLine.
                    objStreamWriter.WriteLine(CNM_CUT(strLine))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the file on success. The flag is then cleared so Finally does
            ' not close the writer a second time.
            objStreamWriter.Close()
            hfg_ok_flg = False
            ' Finally still runs after this Return, so the empty-file check and the CHKCNT update
            ' apply to successful calls as well.
            Return True
        Catch ex As Exception
            ' Wraps the error with the method name and keeps the original as InnerException. The
            ' caller sees an exception instead of a False result.
            Throw New Exception("基FD022F1続国 " & ex.Message, ex)
        Finally
            ' Reached with the flag still set only when an exception skipped the normal Close, so
            ' the file handle is released before the delete check below.
            If hfg_ok_flg = True Then
                objStreamWriter.Close()
            End If
            ' No lines written means the file is removed, whether the query was empty or the first
            ' row failed. After a failure partway through, the partial file is kept, and its line
            ' count is still added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is not reset here, so it accumulates line counts across every call that
                ' wrote at least one line.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed on every path where one was obtained. It stays Nothing if
            ' ExecuteSql2 threw before returning.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
    End Function


End Class
