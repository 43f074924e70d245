Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.Reporting.WebForms

Partial Public Class FPDCLASSck
    '    '　基本情報
    '　基FD022F1(国保総括表）
    Public Function 基FD022F1国(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Reader for the joined result. It stays Nothing if the query call throws, so the Finally
        ' block checks it before disposing.
        Dim R1 As OdbcDataReader = Nothing      'DataReaderｵﾌﾞｼﾞｪｸﾄ
        Dim sqlstr As String = "" 'SQL
        Dim EditWork As String = ""          '作業域
        ' True from the moment the writer is opened until it closes normally. The Finally block
        ' reads it to tell a failed run from a completed one.
        Dim Fsw As Boolean = False          'クローズ用フラグ

        ' Each column gets an alias prefixed by its table alias, and the loop reads values only by
        ' these aliases. Renaming an alias here therefore needs the matching R1("...") lookup
        ' changed too. The order of the SELECT list does not affect the CSV layout.
        sqlstr = "select "
        sqlstr += " tb1.年度 As tb1_年度"
        sqlstr += ",tb1.都道府県番号 As tb1_都道府県番号"
        sqlstr += ",tb1.保険者番号 As tb1_保険者番号"
        sqlstr += ",tb1.H01001 As tb1_H01001"
        sqlstr += ",tb1.H01101 As tb1_H01101"
        sqlstr += ",tb1.H01201 As tb1_H01201"
        sqlstr += ",tb1.H01301 As tb1_H01301"
        sqlstr += ",tb1.H01401 As tb1_H01401"
        sqlstr += ",tb1.H01501 As tb1_H01501"
        sqlstr += ",tb1.H01601 As tb1_H01601"
        sqlstr += ",tb1.H01701 As tb1_H01701"
        sqlstr += ",tb1.H01801 As tb1_H01801"
        sqlstr += ",tb1.H01901 As tb1_H01901"
        sqlstr += ",tb1.H02001 As tb1_H02001"
        sqlstr += ",tb1.H02201 As tb1_H02201"
        sqlstr += ",tb1.H04101 As tb1_H04101"
        sqlstr += ",tb1.H01002 As tb1_H01002"
        sqlstr += ",tb1.H01102 As tb1_H01102"
        sqlstr += ",tb1.H01202 As tb1_H01202"
        sqlstr += ",tb1.H01302 As tb1_H01302"
        sqlstr += ",tb1.H01402 As tb1_H01402"
        sqlstr += ",tb1.H01502 As tb1_H01502"
        sqlstr += ",tb1.H01602 As tb1_H01602"
        sqlstr += ",tb1.H01702 As tb1_H01702"
        sqlstr += ",tb1.H01802 As tb1_H01802"
        sqlstr += ",tb1.H01902 As tb1_H01902"
        sqlstr += ",tb1.H02002 As tb1_H02002"
        sqlstr += ",tb1.H02202 As tb1_H02202"
        sqlstr += ",tb1.H04102 As tb1_H04102"
        sqlstr += ",tb1.H01003 As tb1_H01003"
        sqlstr += ",tb1.H01103 As tb1_H01103"
        sqlstr += ",tb1.H01203 As tb1_H01203"
        sqlstr += ",tb1.H01303 As tb1_H01303"
        sqlstr += ",tb1.H01403 As tb1_H01403"
        sqlstr += ",tb1.H01503 As tb1_H01503"
        sqlstr += ",tb1.H01603 As tb1_H01603"
        sqlstr += ",tb1.H01703 As tb1_H01703"
        sqlstr += ",tb1.H01803 As tb1_H01803"
        sqlstr += ",tb1.H01903 As tb1_H01903"
        sqlstr += ",tb1.H02003 As tb1_H02003"
        sqlstr += ",tb1.H02203 As tb1_H02203"
        sqlstr += ",tb1.H04103 As tb1_H04103"
        sqlstr += ",tb1.H01004 As tb1_H01004"
        sqlstr += ",tb1.H01104 As tb1_H01104"
        sqlstr += ",tb1.H01204 As tb1_H01204"
        sqlstr += ",tb1.H01304 As tb1_H01304"
        sqlstr += ",tb1.H01404 As tb1_H01404"
        sqlstr += ",tb1.H01504 As tb1_H01504"
        sqlstr += ",tb1.H01604 As tb1_H01604"
        sqlstr += ",tb1.H01704 As tb1_H01704"
        sqlstr += ",tb1.H01804 As tb1_H01804"
        sqlstr += ",tb1.H01904 As tb1_H01904"
        sqlstr += ",tb1.H02004 As tb1_H02004"
        sqlstr += ",tb1.H02204 As tb1_H02204"
        sqlstr += ",tb1.H04104 As tb1_H04104"
        sqlstr += ",tb1.H011I As tb1_H011I"
        sqlstr += ",tb1.H012I As tb1_H012I"
        sqlstr += ",tb1.H013I As tb1_H013I"
        sqlstr += ",tb1.H014I As tb1_H014I"
        sqlstr += ",tb1.H015I As tb1_H015I"
        sqlstr += ",tb1.H016I As tb1_H016I"
        sqlstr += ",tb1.H017I As tb1_H017I"
        sqlstr += ",tb1.H018I As tb1_H018I"
        sqlstr += ",tb1.H019I As tb1_H019I"
        sqlstr += ",tb1.H020I As tb1_H020I"
        sqlstr += ",tb1.H022I As tb1_H022I"
        sqlstr += ",tb2.H02301 As tb2_H02301"
        sqlstr += ",tb2.H02401 As tb2_H02401"
        sqlstr += ",tb2.H02501 As tb2_H02501"
        sqlstr += ",tb2.H02601 As tb2_H02601"
        sqlstr += ",tb2.H05301 As tb2_H05301"
        sqlstr += ",tb2.H05401 As tb2_H05401"
        sqlstr += ",tb2.H05501 As tb2_H05501"
        sqlstr += ",tb2.H05601 As tb2_H05601"
        sqlstr += ",tb2.H05701 As tb2_H05701"
        sqlstr += ",tb2.H05801 As tb2_H05801"
        sqlstr += ",tb2.H05901 As tb2_H05901"
        sqlstr += ",tb2.H06001 As tb2_H06001"
        sqlstr += ",tb2.H06301 As tb2_H06301"
        sqlstr += ",tb2.H06401 As tb2_H06401"
        sqlstr += ",tb2.H06501 As tb2_H06501"
        sqlstr += ",tb2.H06601 As tb2_H06601"
        sqlstr += ",tb2.H02302 As tb2_H02302"
        sqlstr += ",tb2.H02402 As tb2_H02402"
        sqlstr += ",tb2.H02502 As tb2_H02502"
        sqlstr += ",tb2.H02602 As tb2_H02602"
        sqlstr += ",tb2.H05302 As tb2_H05302"
        sqlstr += ",tb2.H05402 As tb2_H05402"
        sqlstr += ",tb2.H05502 As tb2_H05502"
        sqlstr += ",tb2.H05602 As tb2_H05602"
        sqlstr += ",tb2.H05702 As tb2_H05702"
        sqlstr += ",tb2.H05802 As tb2_H05802"
        sqlstr += ",tb2.H05902 As tb2_H05902"
        sqlstr += ",tb2.H06002 As tb2_H06002"
        sqlstr += ",tb2.H06302 As tb2_H06302"
        sqlstr += ",tb2.H06402 As tb2_H06402"
        sqlstr += ",tb2.H06502 As tb2_H06502"
        sqlstr += ",tb2.H06602 As tb2_H06602"
        sqlstr += ",tb2.H02303 As tb2_H02303"
        sqlstr += ",tb2.H02403 As tb2_H02403"
        sqlstr += ",tb2.H02503 As tb2_H02503"
        sqlstr += ",tb2.H02603 As tb2_H02603"
        sqlstr += ",tb2.H05303 As tb2_H05303"
        sqlstr += ",tb2.H05403 As tb2_H05403"
        sqlstr += ",tb2.H05503 As tb2_H05503"
        sqlstr += ",tb2.H05603 As tb2_H05603"
        sqlstr += ",tb2.H05703 As tb2_H05703"
        sqlstr += ",tb2.H05803 As tb2_H05803"
        sqlstr += ",tb2.H05903 As tb2_H05903"
        sqlstr += ",tb2.H06003 As tb2_H06003"
        sqlstr += ",tb2.H06303 As tb2_H06303"
        sqlstr += ",tb2.H06403 As tb2_H06403"
        sqlstr += ",tb2.H06503 As tb2_H06503"
        sqlstr += ",tb2.H06603 As tb2_H06603"
        sqlstr += ",tb2.H02304 As tb2_H02304"
        sqlstr += ",tb2.H02404 As tb2_H02404"
        sqlstr += ",tb2.H02504 As tb2_H02504"
        sqlstr += ",tb2.H02604 As tb2_H02604"
        sqlstr += ",tb2.H05304 As tb2_H05304"
        sqlstr += ",tb2.H05404 As tb2_H05404"
        sqlstr += ",tb2.H05504 As tb2_H05504"
        sqlstr += ",tb2.H05604 As tb2_H05604"
        sqlstr += ",tb2.H05704 As tb2_H05704"
        sqlstr += ",tb2.H05804 As tb2_H05804"
        sqlstr += ",tb2.H05904 As tb2_H05904"
        sqlstr += ",tb2.H06004 As tb2_H06004"
        sqlstr += ",tb2.H06304 As tb2_H06304"
        sqlstr += ",tb2.H06404 As tb2_H06404"
        sqlstr += ",tb2.H06504 As tb2_H06504"
        sqlstr += ",tb2.H06604 As tb2_H06604"
        sqlstr += ",tb2.H023I As tb2_H023I"
        sqlstr += ",tb2.H024I As tb2_H024I"
        sqlstr += ",tb2.H025I As tb2_H025I"
        sqlstr += ",tb2.H026I As tb2_H026I"
        sqlstr += ",tb2.H053I As tb2_H053I"
        sqlstr += ",tb2.H054I As tb2_H054I"
        sqlstr += ",tb2.H055I As tb2_H055I"
        sqlstr += ",tb2.H056I As tb2_H056I"
        sqlstr += ",tb2.H057I As tb2_H057I"
        sqlstr += ",tb2.H058I As tb2_H058I"
        sqlstr += ",tb2.H059I As tb2_H059I"
        sqlstr += ",tb2.H060I As tb2_H060I"
        sqlstr += ",tb2.H063I As tb2_H063I"
        sqlstr += ",tb2.H064I As tb2_H064I"
        sqlstr += ",tb2.H065I As tb2_H065I"
        sqlstr += ",tb2.H066I As tb2_H066I"
        ' tb3 columns come from 様式22HF13, with the same suffix pattern.
        sqlstr += ",tb3.H09301 As tb3_H09301"
        sqlstr += ",tb3.H09401 As tb3_H09401"
        sqlstr += ",tb3.H09501 As tb3_H09501"
        sqlstr += ",tb3.H09601 As tb3_H09601"
        sqlstr += ",tb3.H11301 As tb3_H11301"
        sqlstr += ",tb3.H11401 As tb3_H11401"
        sqlstr += ",tb3.H11501 As tb3_H11501"
        sqlstr += ",tb3.H11601 As tb3_H11601"
        sqlstr += ",tb3.H09302 As tb3_H09302"
        sqlstr += ",tb3.H09402 As tb3_H09402"
        sqlstr += ",tb3.H09502 As tb3_H09502"
        sqlstr += ",tb3.H09602 As tb3_H09602"
        sqlstr += ",tb3.H11302 As tb3_H11302"
        sqlstr += ",tb3.H11402 As tb3_H11402"
        sqlstr += ",tb3.H11502 As tb3_H11502"
        sqlstr += ",tb3.H11602 As tb3_H11602"
        sqlstr += ",tb3.H09303 As tb3_H09303"
        sqlstr += ",tb3.H09403 As tb3_H09403"
        sqlstr += ",tb3.H09503 As tb3_H09503"
        sqlstr += ",tb3.H09603 As tb3_H09603"
        sqlstr += ",tb3.H11303 As tb3_H11303"
        sqlstr += ",tb3.H11403 As tb3_H11403"
        sqlstr += ",tb3.H11503 As tb3_H11503"
        sqlstr += ",tb3.H11603 As tb3_H11603"
        sqlstr += ",tb3.H09304 As tb3_H09304"
        sqlstr += ",tb3.H09404 As tb3_H09404"
        sqlstr += ",tb3.H09504 As tb3_H09504"
        sqlstr += ",tb3.H09604 As tb3_H09604"
        sqlstr += ",tb3.H11304 As tb3_H11304"
        sqlstr += ",tb3.H11404 As tb3_H11404"
        sqlstr += ",tb3.H11504 As tb3_H11504"
        sqlstr += ",tb3.H11604 As tb3_H11604"
        sqlstr += ",tb3.H093I As tb3_H093I"
        sqlstr += ",tb3.H094I As tb3_H094I"
        sqlstr += ",tb3.H095I As tb3_H095I"
        sqlstr += ",tb3.H096I As tb3_H096I"
        sqlstr += ",tb3.H113I As tb3_H113I"
        sqlstr += ",tb3.H114I As tb3_H114I"
        sqlstr += ",tb3.H115I As tb3_H115I"
        sqlstr += ",tb3.H116I As tb3_H116I"

        ' Inner joins keep only insurers that have a row for the same year in all three form
        ' tables and a matching row in 県集計保険者. A row missing from any one of them drops that
        ' insurer from the file.
        sqlstr += " from 様式22HF1 As tb1 "
        sqlstr += " inner join 様式22HF12 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        sqlstr += " inner join 様式22HF13 As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"
        ' tb4 is matched on year and insurer number only, not on prefecture, with its own column
        ' names NENDO and HCD.
        sqlstr += " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"

        '出力順
        sqlstr += "  where  tb4.DIV='K'   and   tb4.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' Fixes the line order in the file as year, then prefecture, then insurer number.
        sqlstr += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD022F1国 = False
        ' Code page 932 is Shift_JIS, so Japanese text in the quoted columns is written in that
        ' encoding rather than UTF-8.
        Dim ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Passing False for append overwrites any existing file at pPATH. The writer is created
        ' before the Try, so a failure to open the file propagates unwrapped and skips the cleanup
        ' below.
        Dim writer As New System.IO.StreamWriter(pPATH, False, ENC)
        ' Set right after opening, so any exception inside the Try leaves it True.
        Fsw = True
        Try
            ' Counting restarts at zero for each call. The Finally block uses this count to decide
            ' between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            'SQL実行
            R1 = DBC.ExecuteSql2(sqlstr)
            ' With no rows the loop is skipped and the file is closed empty. The Finally block
            ' then deletes it, but the function still returns True.
            If R1.HasRows = True Then
                ' Read is called at the top of each pass, and the loop ends when it returns False.
                Do
                    '該当データなし
                    If R1.Read() = False Then Exit Do
                    '---------------------------------------------------------
                    'CSVレコードに値を設定する
                    Dim p1_年度 As Date = pﾈﾝﾄﾞ

                    ' One extra lookup per row fetches OLDHCD from 保険者マスタ for this insurer number.
                    ' A result of "0" is treated the same as no old code.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R1("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' The old code wins when present. For example, an OLDHCD of 345 is written as
                    ' 345, while an OLDHCD of 0 with insurer number 12 falls back to 12.
                    Dim wHCD As String = If(wOLDHCD <> "", wOLDHCD, R1("tb1_保険者番号"))
                    EditWork = ""
                    ' pﾈﾝﾄﾞ is implicitly converted to Date for every row, and only its two-digit
                    ' year is kept. A year string that cannot convert throws here, which goes to
                    ' the Catch and deletes the file. Val followed by "00" keeps the result two
                    ' digits, so yy of 05 stays 05.
                    EditWork += Val(p1_年度.ToString("yy")).ToString("00")
                    ' Prefecture padded to two digits, so 3 becomes 03.
                    EditWork += "," & Val(R1("tb1_都道府県番号")).ToString("00")
                    ' Insurer code padded to at least three digits, so 7 becomes 007. Longer
                    ' values keep all their digits, so 1234 stays 1234.
                    EditWork += "," & Val(wHCD).ToString("000")
                    ' H010xx is the only field in each group that is quoted. Embedded double
                    ' quotes are doubled, so ab"c becomes "ab""c". An empty value writes nothing
                    ' between the commas, and every other field is written raw.
                    EditWork += "," & If(R1("tb1_H01001") <> "", """" & R1("tb1_H01001").ToString().Replace("""", """""") & """", "")
                    EditWork += "," & R1("tb1_H01101")
                    EditWork += "," & R1("tb1_H01201")
                    EditWork += "," & R1("tb1_H01301")
                    EditWork += "," & R1("tb1_H01401")
                    EditWork += "," & R1("tb1_H01501")
                    EditWork += "," & R1("tb1_H01601")
                    EditWork += "," & R1("tb1_H01701")
                    EditWork += "," & R1("tb1_H01801")
                    EditWork += "," & R1("tb1_H01901")
                    EditWork += "," & R1("tb1_H02001")
                    EditWork += "," & R1("tb1_H02201")
                    ' Within each suffix group the fields interleave tables in this order: tb1
                    ' H010 to H022, tb2 H023 to H026, tb3 H093 to H096, tb2 H053 to H060, tb1
                    ' H041, tb2 H063 to H066, then tb3 H113 to H116. That makes 37 fields per
                    ' group.
                    EditWork += "," & R1("tb2_H02301")
                    EditWork += "," & R1("tb2_H02401")
                    EditWork += "," & R1("tb2_H02501")
                    EditWork += "," & R1("tb2_H02601")
                    EditWork += "," & R1("tb3_H09301")
                    EditWork += "," & R1("tb3_H09401")
                    EditWork += "," & R1("tb3_H09501")
                    EditWork += "," & R1("tb3_H09601")
                    EditWork += "," & R1("tb2_H05301")
                    EditWork += "," & R1("tb2_H05401")
                    EditWork += "," & R1("tb2_H05501")
                    EditWork += "," & R1("tb2_H05601")
                    EditWork += "," & R1("tb2_H05701")
                    EditWork += "," & R1("tb2_H05801")
                    EditWork += "," & R1("tb2_H05901")
                    EditWork += "," & R1("tb2_H06001")
                    EditWork += "," & R1("tb1_H04101")
                    EditWork += "," & R1("tb2_H06301")
                    EditWork += "," & R1("tb2_H06401")
                    EditWork += "," & R1("tb2_H06501")
                    EditWork += "," & R1("tb2_H06601")
                    EditWork += "," & R1("tb3_H11301")
                    EditWork += "," & R1("tb3_H11401")
                    EditWork += "," & R1("tb3_H11501")
                    EditWork += "," & R1("tb3_H11601")
                    ' The suffix 02 group repeats the suffix 01 layout field for field. Any change
                    ' to one group's order must be mirrored in the other three.
                    EditWork += "," & If(R1("tb1_H01002") <> "", """" & R1("tb1_H01002").ToString().Replace("""", """""") & """", "")
                    EditWork += "," & R1("tb1_H01102")
                    EditWork += "," & R1("tb1_H01202")
                    EditWork += "," & R1("tb1_H01302")
                    EditWork += "," & R1("tb1_H01402")
                    EditWork += "," & R1("tb1_H01502")
                    EditWork += "," & R1("tb1_H01602")
                    EditWork += "," & R1("tb1_H01702")
                    EditWork += "," & R1("tb1_H01802")
                    EditWork += "," & R1("tb1_H01902")
                    EditWork += "," & R1("tb1_H02002")
                    EditWork += "," & R1("tb1_H02202")
                    EditWork += "," & R1("tb2_H02302")
                    EditWork += "," & R1("tb2_H02402")
                    EditWork += "," & R1("tb2_H02502")
                    EditWork += "," & R1("tb2_H02602")
                    EditWork += "," & R1("tb3_H09302")
                    EditWork += "," & R1("tb3_H09402")
                    EditWork += "," & R1("tb3_H09502")
                    EditWork += "," & R1("tb3_H09602")
                    EditWork += "," & R1("tb2_H05302")
                    EditWork += "," & R1("tb2_H05402")
                    EditWork += "," & R1("tb2_H05502")
                    EditWork += "," & R1("tb2_H05602")
                    EditWork += "," & R1("tb2_H05702")
                    EditWork += "," & R1("tb2_H05802")
                    EditWork += "," & R1("tb2_H05902")
                    EditWork += "," & R1("tb2_H06002")
                    EditWork += "," & R1("tb1_H04102")
                    EditWork += "," & R1("tb2_H06302")
                    EditWork += "," & R1("tb2_H06402")
                    EditWork += "," & R1("tb2_H06502")
                    EditWork += "," & R1("tb2_H06602")
                    EditWork += "," & R1("tb3_H11302")
                    EditWork += "," & R1("tb3_H11402")
                    EditWork += "," & R1("tb3_H11502")
                    EditWork += "," & R1("tb3_H11602")
                    ' The suffix 03 group has the same layout, with its H01003 text field quoted
                    ' the same way.
                    EditWork += "," & If(R1("tb1_H01003") <> "", """" & R1("tb1_H01003").ToString().Replace("""", """""") & """", "")
                    EditWork += "," & R1("tb1_H01103")
                    EditWork += "," & R1("tb1_H01203")
                    EditWork += "," & R1("tb1_H01303")
                    EditWork += "," & R1("tb1_H01403")
                    EditWork += "," & R1("tb1_H01503")
                    EditWork += "," & R1("tb1_H01603")
                    EditWork += "," & R1("tb1_H01703")
                    EditWork += "," & R1("tb1_H01803")
                    EditWork += "," & R1("tb1_H01903")
                    EditWork += "," & R1("tb1_H02003")
                    EditWork += "," & R1("tb1_H02203")
                    EditWork += "," & R1("tb2_H02303")
                    EditWork += "," & R1("tb2_H02403")
                    EditWork += "," & R1("tb2_H02503")
                    EditWork += "," & R1("tb2_H02603")
                    EditWork += "," & R1("tb3_H09303")
                    EditWork += "," & R1("tb3_H09403")
                    EditWork += "," & R1("tb3_H09503")
                    EditWork += "," & R1("tb3_H09603")
                    EditWork += "," & R1("tb2_H05303")
                    EditWork += "," & R1("tb2_H05403")
                    EditWork += "," & R1("tb2_H05503")
                    EditWork += "," & R1("tb2_H05603")
                    EditWork += "," & R1("tb2_H05703")
                    EditWork += "," & R1("tb2_H05803")
                    EditWork += "," & R1("tb2_H05903")
                    EditWork += "," & R1("tb2_H06003")
                    EditWork += "," & R1("tb1_H04103")
                    EditWork += "," & R1("tb2_H06303")
                    EditWork += "," & R1("tb2_H06403")
                    EditWork += "," & R1("tb2_H06503")
                    EditWork += "," & R1("tb2_H06603")
                    EditWork += "," & R1("tb3_H11303")
                    EditWork += "," & R1("tb3_H11403")
                    EditWork += "," & R1("tb3_H11503")
                    EditWork += "," & R1("tb3_H11603")
                    ' The suffix 04 group has the same layout, ending the 4 × 37 numbered fields
                    ' that follow the three leading fields.
                    EditWork += "," & If(R1("tb1_H01004") <> "", """" & R1("tb1_H01004").ToString().Replace("""", """""") & """", "")
                    EditWork += "," & R1("tb1_H01104")
                    EditWork += "," & R1("tb1_H01204")
                    EditWork += "," & R1("tb1_H01304")
                    EditWork += "," & R1("tb1_H01404")
                    EditWork += "," & R1("tb1_H01504")
                    EditWork += "," & R1("tb1_H01604")
                    EditWork += "," & R1("tb1_H01704")
                    EditWork += "," & R1("tb1_H01804")
                    EditWork += "," & R1("tb1_H01904")
                    EditWork += "," & R1("tb1_H02004")
                    EditWork += "," & R1("tb1_H02204")
                    EditWork += "," & R1("tb2_H02304")
                    EditWork += "," & R1("tb2_H02404")
                    EditWork += "," & R1("tb2_H02504")
                    EditWork += "," & R1("tb2_H02604")
                    EditWork += "," & R1("tb3_H09304")
                    EditWork += "," & R1("tb3_H09404")
                    EditWork += "," & R1("tb3_H09504")
                    EditWork += "," & R1("tb3_H09604")
                    EditWork += "," & R1("tb2_H05304")
                    EditWork += "," & R1("tb2_H05404")
                    EditWork += "," & R1("tb2_H05504")
                    EditWork += "," & R1("tb2_H05604")
                    EditWork += "," & R1("tb2_H05704")
                    EditWork += "," & R1("tb2_H05804")
                    EditWork += "," & R1("tb2_H05904")
                    EditWork += "," & R1("tb2_H06004")
                    EditWork += "," & R1("tb1_H04104")
                    EditWork += "," & R1("tb2_H06304")
                    EditWork += "," & R1("tb2_H06404")
                    EditWork += "," & R1("tb2_H06504")
                    EditWork += "," & R1("tb2_H06604")
                    EditWork += "," & R1("tb3_H11304")
                    EditWork += "," & R1("tb3_H11404")
                    EditWork += "," & R1("tb3_H11504")
                    EditWork += "," & R1("tb3_H11604")
                    EditWork += "," & R1("tb1_H011I")
                    EditWork += "," & R1("tb1_H012I")
                    EditWork += "," & R1("tb1_H013I")
                    EditWork += "," & R1("tb1_H014I")
                    EditWork += "," & R1("tb1_H015I")
                    EditWork += "," & R1("tb1_H016I")
                    EditWork += "," & R1("tb1_H017I")
                    EditWork += "," & R1("tb1_H018I")
                    EditWork += "," & R1("tb1_H019I")
                    EditWork += "," & R1("tb1_H020I")
                    EditWork += "," & R1("tb1_H022I")
                    EditWork += "," & R1("tb2_H023I")
                    EditWork += "," & R1("tb2_H024I")
                    EditWork += "," & R1("tb2_H025I")
                    EditWork += "," & R1("tb2_H026I")
                    EditWork += "," & R1("tb3_H093I")
                    EditWork += "," & R1("tb3_H094I")
                    EditWork += "," & R1("tb3_H095I")
                    EditWork += "," & R1("tb3_H096I")
                    EditWork += "," & R1("tb2_H053I")
                    EditWork += "," & R1("tb2_H054I")
                    EditWork += "," & R1("tb2_H055I")
                    EditWork += "," & R1("tb2_H056I")
                    EditWork += "," & R1("tb2_H057I")
                    EditWork += "," & R1("tb2_H058I")
                    EditWork += "," & R1("tb2_H059I")
                    EditWork += "," & R1("tb2_H060I")
                    EditWork += "," & R1("tb2_H063I")
                    EditWork += "," & R1("tb2_H064I")
                    EditWork += "," & R1("tb2_H065I")
                    EditWork += "," & R1("tb2_H066I")
                    EditWork += "," & R1("tb3_H113I")
                    EditWork += "," & R1("tb3_H114I")
                    EditWork += "," & R1("tb3_H115I")
                    EditWork += "," & R1("tb3_H116I")
                    ' The whole assembled line passes through CNM_CUT before it is written, so
                    ' each record becomes exactly one line of the file.
                    writer.WriteLine(CNM_CUT(EditWork))
                    ' One count per line written. The Finally block resets it after an exception.
                    OUTCNT += 1
                Loop
            End If

            ' Closing here flushes the buffered lines before success is reported.
            writer.Close()

            ' Cleared only after Close succeeds. If Close itself throws, the Finally block still
            ' treats the run as failed.
            Fsw = False
            基FD022F1国 = True
        Catch ex As Exception
            ' Every failure inside the Try is rethrown with the function name prefixed and the
            ' original kept as the inner exception. Callers therefore see either True or an
            ' exception, never False.
            Throw New Exception("基FD022F1国 " & ex.Message, ex)
        Finally
            If Fsw = True Then
                '異常終了時にここにくるため、ファイルオープンしたままのはず　クローズ後削除する
                writer.Close()
                ' Zeroing the count sends the partly written file to the delete branch below, even
                ' when some lines had already been written before the failure.
                OUTCNT = 0
            End If
            ' This block runs after both success and failure. With no rows written, or after an
            ' exception, the file is deleted. Otherwise its row count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                ' After this, a True return can leave no file at pPATH. Callers should rely on
                ' CHKCNT or on the file existing, not on the return value alone.
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset in this method, so it totals the lines of every kept file
                ' across successive calls.
                CHKCNT += OUTCNT
            End If
            ' The reader is released on both paths, after the file has been handled.
            If R1 IsNot Nothing Then
                R1.Dispose()
            End If
        End Try

        Exit Function
    End Function

End Class
