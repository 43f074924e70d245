' Exports one prefecture's insurer rows for a given year from three joined form tables into a
' Shift_JIS comma-separated text file, one line per insurer. The single function builds a SELECT,
' runs it through DBC.ExecuteSql2, and for each row writes three key fields followed by four
' repeated 37-field groups (suffixes 01 to 04) and a closing block of 35 "I" fields. It shares
' OUTCNT and CHKCNT with the rest of the partial class: OUTCNT is reset and counts the lines
' written here, and CHKCNT receives that count when the file is kept. A file that ends up with no
' lines is deleted.
Option Explicit On
Option Strict Off

Imports CHKIB.COSTHJKLS
Imports CHKIB.COSTHJYOKAI
Imports CHKIB.COSTHJSRYHOSHU
Imports CHKIB.COSTHJSRYKANRI
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pPATH is the output file, overwritten if present; pﾈﾝﾄﾞ is used both as a quoted string in
    ''' the WHERE clause and through CDate for the two-digit year, so it must satisfy both;
    ''' pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ goes through Val, so non-numeric text becomes 0. The function returns True
    ''' when the query and file write finish, and otherwise throws.
    ''' </summary>
    Public Function 基FD021F1続国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rc As Boolean

        Dim wdr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim wDT As Date
        Dim FD021F As String = ""
        ' Set True while swFD021F still needs closing, so the Finally block closes it exactly once
        ' whether the Try ends normally or by exception.
        Dim swFileOpen As Boolean = False   'OK

        sql = "select "
        ' Every selected column is aliased with its table prefix (tb1_, tb2_, tb3_) so the reader
        ' can address each one by a unique name in the output loop below.
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H01001 As tb1_H01001"
        sql = sql & ",tb1.H01101 As tb1_H01101"
        sql = sql & ",tb1.H01201 As tb1_H01201"
        sql = sql & ",tb1.H01301 As tb1_H01301"
        sql = sql & ",tb1.H01401 As tb1_H01401"
        sql = sql & ",tb1.H01501 As tb1_H01501"
        sql = sql & ",tb1.H01601 As tb1_H01601"
        sql = sql & ",tb1.H01701 As tb1_H01701"
        sql = sql & ",tb1.H01801 As tb1_H01801"
        sql = sql & ",tb1.H01901 As tb1_H01901"
        sql = sql & ",tb1.H02001 As tb1_H02001"
        sql = sql & ",tb1.H02201 As tb1_H02201"
        sql = sql & ",tb1.H04101 As tb1_H04101"
        sql = sql & ",tb1.H01002 As tb1_H01002"
        sql = sql & ",tb1.H01102 As tb1_H01102"
        sql = sql & ",tb1.H01202 As tb1_H01202"
        sql = sql & ",tb1.H01302 As tb1_H01302"
        sql = sql & ",tb1.H01402 As tb1_H01402"
        sql = sql & ",tb1.H01502 As tb1_H01502"
        sql = sql & ",tb1.H01602 As tb1_H01602"
        sql = sql & ",tb1.H01702 As tb1_H01702"
        sql = sql & ",tb1.H01802 As tb1_H01802"
        sql = sql & ",tb1.H01902 As tb1_H01902"
        sql = sql & ",tb1.H02002 As tb1_H02002"
        sql = sql & ",tb1.H02202 As tb1_H02202"
        sql = sql & ",tb1.H04102 As tb1_H04102"
        sql = sql & ",tb1.H01003 As tb1_H01003"
        sql = sql & ",tb1.H01103 As tb1_H01103"
        sql = sql & ",tb1.H01203 As tb1_H01203"
        sql = sql & ",tb1.H01303 As tb1_H01303"
        sql = sql & ",tb1.H01403 As tb1_H01403"
        sql = sql & ",tb1.H01503 As tb1_H01503"
        sql = sql & ",tb1.H01603 As tb1_H01603"
        sql = sql & ",tb1.H01703 As tb1_H01703"
        sql = sql & ",tb1.H01803 As tb1_H01803"
        sql = sql & ",tb1.H01903 As tb1_H01903"
        sql = sql & ",tb1.H02003 As tb1_H02003"
        sql = sql & ",tb1.H02203 As tb1_H02203"
        sql = sql & ",tb1.H04103 As tb1_H04103"
        sql = sql & ",tb1.H01004 As tb1_H01004"
        sql = sql & ",tb1.H01104 As tb1_H01104"
        sql = sql & ",tb1.H01204 As tb1_H01204"
        sql = sql & ",tb1.H01304 As tb1_H01304"
        sql = sql & ",tb1.H01404 As tb1_H01404"
        sql = sql & ",tb1.H01504 As tb1_H01504"
        sql = sql & ",tb1.H01604 As tb1_H01604"
        sql = sql & ",tb1.H01704 As tb1_H01704"
        sql = sql & ",tb1.H01804 As tb1_H01804"
        sql = sql & ",tb1.H01904 As tb1_H01904"
        sql = sql & ",tb1.H02004 As tb1_H02004"
        sql = sql & ",tb1.H02204 As tb1_H02204"
        sql = sql & ",tb1.H04104 As tb1_H04104"
        sql = sql & ",tb1.H011I As tb1_H011I"
        sql = sql & ",tb1.H012I As tb1_H012I"
        sql = sql & ",tb1.H013I As tb1_H013I"
        sql = sql & ",tb1.H014I As tb1_H014I"
        sql = sql & ",tb1.H015I As tb1_H015I"
        sql = sql & ",tb1.H016I As tb1_H016I"
        sql = sql & ",tb1.H017I As tb1_H017I"
        sql = sql & ",tb1.H018I As tb1_H018I"
        sql = sql & ",tb1.H019I As tb1_H019I"
        sql = sql & ",tb1.H020I As tb1_H020I"
        sql = sql & ",tb1.H022I As tb1_H022I"
        ' tb2 supplies the H023 to H026 and H053 to H066 columns, again with the four numbered
        ' suffixes and an "I" variant per item.
        sql = sql & ",tb2.H02301 As tb2_H02301"
        sql = sql & ",tb2.H02401 As tb2_H02401"
        sql = sql & ",tb2.H02501 As tb2_H02501"
        sql = sql & ",tb2.H02601 As tb2_H02601"
        sql = sql & ",tb2.H05301 As tb2_H05301"
        sql = sql & ",tb2.H05401 As tb2_H05401"
        sql = sql & ",tb2.H05501 As tb2_H05501"
        sql = sql & ",tb2.H05601 As tb2_H05601"
        sql = sql & ",tb2.H05701 As tb2_H05701"
        sql = sql & ",tb2.H05801 As tb2_H05801"
        sql = sql & ",tb2.H05901 As tb2_H05901"
        sql = sql & ",tb2.H06001 As tb2_H06001"
        sql = sql & ",tb2.H06301 As tb2_H06301"
        sql = sql & ",tb2.H06401 As tb2_H06401"
        sql = sql & ",tb2.H06501 As tb2_H06501"
        sql = sql & ",tb2.H06601 As tb2_H06601"
        sql = sql & ",tb2.H02302 As tb2_H02302"
        sql = sql & ",tb2.H02402 As tb2_H02402"
        sql = sql & ",tb2.H02502 As tb2_H02502"
        sql = sql & ",tb2.H02602 As tb2_H02602"
        sql = sql & ",tb2.H05302 As tb2_H05302"
        sql = sql & ",tb2.H05402 As tb2_H05402"
        sql = sql & ",tb2.H05502 As tb2_H05502"
        sql = sql & ",tb2.H05602 As tb2_H05602"
        sql = sql & ",tb2.H05702 As tb2_H05702"
        sql = sql & ",tb2.H05802 As tb2_H05802"
        sql = sql & ",tb2.H05902 As tb2_H05902"
        sql = sql & ",tb2.H06002 As tb2_H06002"
        sql = sql & ",tb2.H06302 As tb2_H06302"
        sql = sql & ",tb2.H06402 As tb2_H06402"
        sql = sql & ",tb2.H06502 As tb2_H06502"
        sql = sql & ",tb2.H06602 As tb2_H06602"
        sql = sql & ",tb2.H02303 As tb2_H02303"
        sql = sql & ",tb2.H02403 As tb2_H02403"
        sql = sql & ",tb2.H02503 As tb2_H02503"
        sql = sql & ",tb2.H02603 As tb2_H02603"
        sql = sql & ",tb2.H05303 As tb2_H05303"
        sql = sql & ",tb2.H05403 As tb2_H05403"
        sql = sql & ",tb2.H05503 As tb2_H05503"
        sql = sql & ",tb2.H05603 As tb2_H05603"
        sql = sql & ",tb2.H05703 As tb2_H05703"
        sql = sql & ",tb2.H05803 As tb2_H05803"
        sql = sql & ",tb2.H05903 As tb2_H05903"
        sql = sql & ",tb2.H06003 As tb2_H06003"
        sql = sql & ",tb2.H06303 As tb2_H06303"
        sql = sql & ",tb2.H06403 As tb2_H06403"
        sql = sql & ",tb2.H06503 As tb2_H06503"
        sql = sql & ",tb2.H06603 As tb2_H06603"
        sql = sql & ",tb2.H02304 As tb2_H02304"
        sql = sql & ",tb2.H02404 As tb2_H02404"
        sql = sql & ",tb2.H02504 As tb2_H02504"
        sql = sql & ",tb2.H02604 As tb2_H02604"
        sql = sql & ",tb2.H05304 As tb2_H05304"
        sql = sql & ",tb2.H05404 As tb2_H05404"
        sql = sql & ",tb2.H05504 As tb2_H05504"
        sql = sql & ",tb2.H05604 As tb2_H05604"
        sql = sql & ",tb2.H05704 As tb2_H05704"
        sql = sql & ",tb2.H05804 As tb2_H05804"
        sql = sql & ",tb2.H05904 As tb2_H05904"
        sql = sql & ",tb2.H06004 As tb2_H06004"
        sql = sql & ",tb2.H06304 As tb2_H06304"
        sql = sql & ",tb2.H06404 As tb2_H06404"
        sql = sql & ",tb2.H06504 As tb2_H06504"
        sql = sql & ",tb2.H06604 As tb2_H06604"
        sql = sql & ",tb2.H023I As tb2_H023I"
        sql = sql & ",tb2.H024I As tb2_H024I"
        sql = sql & ",tb2.H025I As tb2_H025I"
        sql = sql & ",tb2.H026I As tb2_H026I"
        sql = sql & ",tb2.H053I As tb2_H053I"
        sql = sql & ",tb2.H054I As tb2_H054I"
        sql = sql & ",tb2.H055I As tb2_H055I"
        sql = sql & ",tb2.H056I As tb2_H056I"
        sql = sql & ",tb2.H057I As tb2_H057I"
        sql = sql & ",tb2.H058I As tb2_H058I"
        sql = sql & ",tb2.H059I As tb2_H059I"
        sql = sql & ",tb2.H060I As tb2_H060I"
        sql = sql & ",tb2.H063I As tb2_H063I"
        sql = sql & ",tb2.H064I As tb2_H064I"
        sql = sql & ",tb2.H065I As tb2_H065I"
        sql = sql & ",tb2.H066I As tb2_H066I"
        ' tb3 supplies H093 to H096 and H113 to H116 in the same suffix pattern.
        sql = sql & ",tb3.H09301 As tb3_H09301"
        sql = sql & ",tb3.H09401 As tb3_H09401"
        sql = sql & ",tb3.H09501 As tb3_H09501"
        sql = sql & ",tb3.H09601 As tb3_H09601"
        sql = sql & ",tb3.H11301 As tb3_H11301"
        sql = sql & ",tb3.H11401 As tb3_H11401"
        sql = sql & ",tb3.H11501 As tb3_H11501"
        sql = sql & ",tb3.H11601 As tb3_H11601"
        sql = sql & ",tb3.H09302 As tb3_H09302"
        sql = sql & ",tb3.H09402 As tb3_H09402"
        sql = sql & ",tb3.H09502 As tb3_H09502"
        sql = sql & ",tb3.H09602 As tb3_H09602"
        sql = sql & ",tb3.H11302 As tb3_H11302"
        sql = sql & ",tb3.H11402 As tb3_H11402"
        sql = sql & ",tb3.H11502 As tb3_H11502"
        sql = sql & ",tb3.H11602 As tb3_H11602"
        sql = sql & ",tb3.H09303 As tb3_H09303"
        sql = sql & ",tb3.H09403 As tb3_H09403"
        sql = sql & ",tb3.H09503 As tb3_H09503"
        sql = sql & ",tb3.H09603 As tb3_H09603"
        sql = sql & ",tb3.H11303 As tb3_H11303"
        sql = sql & ",tb3.H11403 As tb3_H11403"
        sql = sql & ",tb3.H11503 As tb3_H11503"
        sql = sql & ",tb3.H11603 As tb3_H11603"
        sql = sql & ",tb3.H09304 As tb3_H09304"
        sql = sql & ",tb3.H09404 As tb3_H09404"
        sql = sql & ",tb3.H09504 As tb3_H09504"
        sql = sql & ",tb3.H09604 As tb3_H09604"
        sql = sql & ",tb3.H11304 As tb3_H11304"
        sql = sql & ",tb3.H11404 As tb3_H11404"
        sql = sql & ",tb3.H11504 As tb3_H11504"
        sql = sql & ",tb3.H11604 As tb3_H11604"
        sql = sql & ",tb3.H093I As tb3_H093I"
        sql = sql & ",tb3.H094I As tb3_H094I"
        sql = sql & ",tb3.H095I As tb3_H095I"
        sql = sql & ",tb3.H096I As tb3_H096I"
        sql = sql & ",tb3.H113I As tb3_H113I"
        sql = sql & ",tb3.H114I As tb3_H114I"
        sql = sql & ",tb3.H115I As tb3_H115I"
        sql = sql & ",tb3.H116I As tb3_H116I"

        ' The inner joins mean an insurer appears only if it has a row in all three form tables
        ' for the same year, prefecture and insurer number.
        sql = sql & " from 様式21HF1N As tb1 "
        sql = sql & " inner join 様式21HF12N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        sql = sql & " inner join 様式21HF13N As tb3 On tb1.年度 = tb3.年度 And tb1.都道府県番号 = tb3.都道府県番号 And tb1.保険者番号 = tb3.保険者番号"

        ' tb4 is joined on year and insurer number only, not on prefecture; its row must also pass
        ' the DIV and 集計SEL01 filters below.
        sql = sql & " inner join 県集計保険者 As tb4 On tb1.年度 = tb4.NENDO And tb1.保険者番号 = tb4.HCD"

        ' The year is embedded as a quoted literal with single quotes doubled; the prefecture goes
        ' through Val, so "13" becomes 13 and "abc" becomes 0. Rows with insurer number 0 are
        ' excluded.
        sql = sql & "  where  tb4.DIV='K'   and   tb4.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "

        ' Lines are written in this order, so within one call the output is sorted by insurer
        ' number ascending.
        sql = sql & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        rc = False
        ' Code page 932 is Shift_JIS, which fixes the byte encoding of the Japanese text and of
        ' any quoted free-text fields.
        Dim encFD021F As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created before the Try, so if opening pPATH fails the exception leaves the
        ' function directly, without the method-name prefix added in the Catch and without the
        ' Finally running.
        Dim swFD021F As StreamWriter = New StreamWriter(pPATH, False, encFD021F)    'OK

        swFileOpen = True   'OK

        Try

            ' The Do ... Loop While (False) block runs exactly once; it only groups the work
            ' inside the Try.
            Do

                ' OUTCNT is reset here and counts written lines; the Finally block uses it to
                ' decide between deleting the file and adding to CHKCNT.
                OUTCNT = 0
                wdr = DBC.ExecuteSql2(sql)

                ' With no rows the loop is skipped, the empty file is closed, rc still becomes
                ' True, and the Finally block then deletes the file because OUTCNT is 0.
                If wdr.HasRows = True Then
                    Do Until wdr.Read = False

                        ' wDT only feeds the two-digit year field; it is re-derived from pﾈﾝﾄﾞ for
                        ' each row, and a value CDate cannot parse throws here on the first row.
                        wDT = CDate(pﾈﾝﾄﾞ)

                        Dim w旧保険者番号 As String
                        ' Looks up OLDHCD in 保険者マスタ for the current insurer number; a returned "0"
                        ' is treated the same as no old number.
                        w旧保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & wdr("tb1_保険者番号"))
                        If w旧保険者番号 = "0" Then
                            w旧保険者番号 = ""
                        End If
                        Dim w出力保険者番号 As String
                        ' If an old number exists it replaces the current one in the output, so
                        ' for current 123 with OLDHCD "45" the field becomes "045", and with
                        ' OLDHCD "0" it stays "123".
                        If w旧保険者番号 <> "" Then
                            w出力保険者番号 = w旧保険者番号
                        Else
                            w出力保険者番号 = wdr("tb1_保険者番号")
                        End If

                        'FD021F.TXT
                        FD021F = ""
                        '    年度 2Byte
                        FD021F = FD021F & Val(wDT.ToString("yy")).ToString("00")
                        '    都道府県番号 2Byte
                        FD021F = FD021F & "," & Val(wdr("tb1_都道府県番号")).ToString("00")
                        '    保険者番号 3Byte
                        FD021F = FD021F & "," & Val(w出力保険者番号).ToString("000")

                        ' The first field of each group is the only one quoted: a non-empty value
                        ' is wrapped in double quotes with inner quotes doubled, so He said "x"
                        ' becomes "He said ""x""", while an empty value stays an empty unquoted
                        ' field. All other fields are appended as returned, unquoted.
                        FD021F = FD021F & "," & If(wdr("tb1_H01001") <> "", """" & wdr("tb1_H01001").ToString().Replace("""", """""") & """", "")
                        FD021F = FD021F & "," & wdr("tb1_H01101")
                        FD021F = FD021F & "," & wdr("tb1_H01201")
                        FD021F = FD021F & "," & wdr("tb1_H01301")
                        FD021F = FD021F & "," & wdr("tb1_H01401")
                        FD021F = FD021F & "," & wdr("tb1_H01501")
                        FD021F = FD021F & "," & wdr("tb1_H01601")
                        FD021F = FD021F & "," & wdr("tb1_H01701")
                        FD021F = FD021F & "," & wdr("tb1_H01801")
                        FD021F = FD021F & "," & wdr("tb1_H01901")
                        FD021F = FD021F & "," & wdr("tb1_H02001")
                        FD021F = FD021F & "," & wdr("tb1_H02201")
                        ' Output order interleaves the tables and differs from the SELECT order:
                        ' 12 tb1 fields, then tb2 H023 to H026, tb3 H093 to H096, tb2 H053 to
                        ' H060, tb1 H041, tb2 H063 to H066 and tb3 H113 to H116, giving 37 fields
                        ' per group.
                        FD021F = FD021F & "," & wdr("tb2_H02301")
                        FD021F = FD021F & "," & wdr("tb2_H02401")
                        FD021F = FD021F & "," & wdr("tb2_H02501")
                        FD021F = FD021F & "," & wdr("tb2_H02601")
                        FD021F = FD021F & "," & wdr("tb3_H09301")
                        FD021F = FD021F & "," & wdr("tb3_H09401")
                        FD021F = FD021F & "," & wdr("tb3_H09501")
                        FD021F = FD021F & "," & wdr("tb3_H09601")
                        FD021F = FD021F & "," & wdr("tb2_H05301")
                        FD021F = FD021F & "," & wdr("tb2_H05401")
                        FD021F = FD021F & "," & wdr("tb2_H05501")
                        FD021F = FD021F & "," & wdr("tb2_H05601")
                        FD021F = FD021F & "," & wdr("tb2_H05701")
                        FD021F = FD021F & "," & wdr("tb2_H05801")
                        FD021F = FD021F & "," & wdr("tb2_H05901")
                        FD021F = FD021F & "," & wdr("tb2_H06001")
                        ' H041 comes from tb1 but sits between the tb2 H060 and H063 fields;
                        ' moving it would shift every later column of the group.
                        FD021F = FD021F & "," & wdr("tb1_H04101")
                        FD021F = FD021F & "," & wdr("tb2_H06301")
                        FD021F = FD021F & "," & wdr("tb2_H06401")
                        FD021F = FD021F & "," & wdr("tb2_H06501")
                        FD021F = FD021F & "," & wdr("tb2_H06601")
                        FD021F = FD021F & "," & wdr("tb3_H11301")
                        FD021F = FD021F & "," & wdr("tb3_H11401")
                        FD021F = FD021F & "," & wdr("tb3_H11501")
                        FD021F = FD021F & "," & wdr("tb3_H11601")


                        ' The second group repeats the first group's 37-field layout using the 02
                        ' columns, with the same quoting for the leading field.
                        FD021F = FD021F & "," & If(wdr("tb1_H01002") <> "", """" & wdr("tb1_H01002").ToString().Replace("""", """""") & """", "")
                        FD021F = FD021F & "," & wdr("tb1_H01102")
                        FD021F = FD021F & "," & wdr("tb1_H01202")
                        FD021F = FD021F & "," & wdr("tb1_H01302")
                        FD021F = FD021F & "," & wdr("tb1_H01402")
                        FD021F = FD021F & "," & wdr("tb1_H01502")
                        FD021F = FD021F & "," & wdr("tb1_H01602")
                        FD021F = FD021F & "," & wdr("tb1_H01702")
                        FD021F = FD021F & "," & wdr("tb1_H01802")
                        FD021F = FD021F & "," & wdr("tb1_H01902")
                        FD021F = FD021F & "," & wdr("tb1_H02002")
                        FD021F = FD021F & "," & wdr("tb1_H02202")
                        FD021F = FD021F & "," & wdr("tb2_H02302")
                        FD021F = FD021F & "," & wdr("tb2_H02402")
                        FD021F = FD021F & "," & wdr("tb2_H02502")
                        FD021F = FD021F & "," & wdr("tb2_H02602")
                        FD021F = FD021F & "," & wdr("tb3_H09302")
                        FD021F = FD021F & "," & wdr("tb3_H09402")
                        FD021F = FD021F & "," & wdr("tb3_H09502")
                        FD021F = FD021F & "," & wdr("tb3_H09602")
                        FD021F = FD021F & "," & wdr("tb2_H05302")
                        FD021F = FD021F & "," & wdr("tb2_H05402")
                        FD021F = FD021F & "," & wdr("tb2_H05502")
                        FD021F = FD021F & "," & wdr("tb2_H05602")
                        FD021F = FD021F & "," & wdr("tb2_H05702")
                        FD021F = FD021F & "," & wdr("tb2_H05802")
                        FD021F = FD021F & "," & wdr("tb2_H05902")
                        FD021F = FD021F & "," & wdr("tb2_H06002")
                        FD021F = FD021F & "," & wdr("tb1_H04102")
                        FD021F = FD021F & "," & wdr("tb2_H06302")
                        FD021F = FD021F & "," & wdr("tb2_H06402")
                        FD021F = FD021F & "," & wdr("tb2_H06502")
                        FD021F = FD021F & "," & wdr("tb2_H06602")
                        FD021F = FD021F & "," & wdr("tb3_H11302")
                        FD021F = FD021F & "," & wdr("tb3_H11402")
                        FD021F = FD021F & "," & wdr("tb3_H11502")
                        FD021F = FD021F & "," & wdr("tb3_H11602")

                        ' The third group repeats the same layout with the 03 columns.
                        FD021F = FD021F & "," & If(wdr("tb1_H01003") <> "", """" & wdr("tb1_H01003").ToString().Replace("""", """""") & """", "")
                        FD021F = FD021F & "," & wdr("tb1_H01103")
                        FD021F = FD021F & "," & wdr("tb1_H01203")
                        FD021F = FD021F & "," & wdr("tb1_H01303")
                        FD021F = FD021F & "," & wdr("tb1_H01403")
                        FD021F = FD021F & "," & wdr("tb1_H01503")
                        FD021F = FD021F & "," & wdr("tb1_H01603")
                        FD021F = FD021F & "," & wdr("tb1_H01703")
                        FD021F = FD021F & "," & wdr("tb1_H01803")
                        FD021F = FD021F & "," & wdr("tb1_H01903")
                        FD021F = FD021F & "," & wdr("tb1_H02003")
                        FD021F = FD021F & "," & wdr("tb1_H02203")
                        FD021F = FD021F & "," & wdr("tb2_H02303")
                        FD021F = FD021F & "," & wdr("tb2_H02403")
                        FD021F = FD021F & "," & wdr("tb2_H02503")
                        FD021F = FD021F & "," & wdr("tb2_H02603")
                        FD021F = FD021F & "," & wdr("tb3_H09303")
                        FD021F = FD021F & "," & wdr("tb3_H09403")
                        FD021F = FD021F & "," & wdr("tb3_H09503")
                        FD021F = FD021F & "," & wdr("tb3_H09603")
                        FD021F = FD021F & "," & wdr("tb2_H05303")
                        FD021F = FD021F & "," & wdr("tb2_H05403")
                        FD021F = FD021F & "," & wdr("tb2_H05503")
                        FD021F = FD021F & "," & wdr("tb2_H05603")
                        FD021F = FD021F & "," & wdr("tb2_H05703")
                        FD021F = FD021F & "," & wdr("tb2_H05803")
                        FD021F = FD021F & "," & wdr("tb2_H05903")
                        FD021F = FD021F & "," & wdr("tb2_H06003")
                        FD021F = FD021F & "," & wdr("tb1_H04103")
                        FD021F = FD021F & "," & wdr("tb2_H06303")
                        FD021F = FD021F & "," & wdr("tb2_H06403")
                        FD021F = FD021F & "," & wdr("tb2_H06503")
                        FD021F = FD021F & "," & wdr("tb2_H06603")
                        FD021F = FD021F & "," & wdr("tb3_H11303")
                        FD021F = FD021F & "," & wdr("tb3_H11403")
                        FD021F = FD021F & "," & wdr("tb3_H11503")
                        FD021F = FD021F & "," & wdr("tb3_H11603")

                        ' The fourth group repeats the same layout with the 04 columns.
                        FD021F = FD021F & "," & If(wdr("tb1_H01004") <> "", """" & wdr("tb1_H01004").ToString().Replace("""", """""") & """", "")
                        FD021F = FD021F & "," & wdr("tb1_H01104")
                        FD021F = FD021F & "," & wdr("tb1_H01204")
                        FD021F = FD021F & "," & wdr("tb1_H01304")
                        FD021F = FD021F & "," & wdr("tb1_H01404")
                        FD021F = FD021F & "," & wdr("tb1_H01504")
                        FD021F = FD021F & "," & wdr("tb1_H01604")
                        FD021F = FD021F & "," & wdr("tb1_H01704")
                        FD021F = FD021F & "," & wdr("tb1_H01804")
                        FD021F = FD021F & "," & wdr("tb1_H01904")
                        FD021F = FD021F & "," & wdr("tb1_H02004")
                        FD021F = FD021F & "," & wdr("tb1_H02204")
                        FD021F = FD021F & "," & wdr("tb2_H02304")
                        FD021F = FD021F & "," & wdr("tb2_H02404")
                        FD021F = FD021F & "," & wdr("tb2_H02504")
                        FD021F = FD021F & "," & wdr("tb2_H02604")
                        FD021F = FD021F & "," & wdr("tb3_H09304")
                        FD021F = FD021F & "," & wdr("tb3_H09404")
                        FD021F = FD021F & "," & wdr("tb3_H09504")
                        FD021F = FD021F & "," & wdr("tb3_H09604")
                        FD021F = FD021F & "," & wdr("tb2_H05304")
                        FD021F = FD021F & "," & wdr("tb2_H05404")
                        FD021F = FD021F & "," & wdr("tb2_H05504")
                        FD021F = FD021F & "," & wdr("tb2_H05604")
                        FD021F = FD021F & "," & wdr("tb2_H05704")
                        FD021F = FD021F & "," & wdr("tb2_H05804")
                        FD021F = FD021F & "," & wdr("tb2_H05904")
                        FD021F = FD021F & "," & wdr("tb2_H06004")
                        FD021F = FD021F & "," & wdr("tb1_H04104")
                        FD021F = FD021F & "," & wdr("tb2_H06304")
                        FD021F = FD021F & "," & wdr("tb2_H06404")
                        FD021F = FD021F & "," & wdr("tb2_H06504")
                        FD021F = FD021F & "," & wdr("tb2_H06604")
                        FD021F = FD021F & "," & wdr("tb3_H11304")
                        FD021F = FD021F & "," & wdr("tb3_H11404")
                        FD021F = FD021F & "," & wdr("tb3_H11504")
                        FD021F = FD021F & "," & wdr("tb3_H11604")
                        ' The "I" block follows the same table interleaving, but it has no
                        ' counterpart for H010 or H041, so it holds 35 fields. Each line therefore
                        ' carries 3 key fields plus 4 × 37 plus 35, a total of 186 fields.
                        FD021F = FD021F & "," & wdr("tb1_H011I")
                        FD021F = FD021F & "," & wdr("tb1_H012I")
                        FD021F = FD021F & "," & wdr("tb1_H013I")
                        FD021F = FD021F & "," & wdr("tb1_H014I")
                        FD021F = FD021F & "," & wdr("tb1_H015I")
                        FD021F = FD021F & "," & wdr("tb1_H016I")
                        FD021F = FD021F & "," & wdr("tb1_H017I")
                        FD021F = FD021F & "," & wdr("tb1_H018I")
                        FD021F = FD021F & "," & wdr("tb1_H019I")
                        FD021F = FD021F & "," & wdr("tb1_H020I")
                        FD021F = FD021F & "," & wdr("tb1_H022I")
                        FD021F = FD021F & "," & wdr("tb2_H023I")
                        FD021F = FD021F & "," & wdr("tb2_H024I")
                        FD021F = FD021F & "," & wdr("tb2_H025I")
                        FD021F = FD021F & "," & wdr("tb2_H026I")
                        FD021F = FD021F & "," & wdr("tb3_H093I")
                        FD021F = FD021F & "," & wdr("tb3_H094I")
                        FD021F = FD021F & "," & wdr("tb3_H095I")
                        FD021F = FD021F & "," & wdr("tb3_H096I")
                        FD021F = FD021F & "," & wdr("tb2_H053I")
                        FD021F = FD021F & "," & wdr("tb2_H054I")
                        FD021F = FD021F & "," & wdr("tb2_H055I")
                        FD021F = FD021F & "," & wdr("tb2_H056I")
                        FD021F = FD021F & "," & wdr("tb2_H057I")
                        FD021F = FD021F & "," & wdr("tb2_H058I")
                        FD021F = FD021F & "," & wdr("tb2_H059I")
                        FD021F = FD021F & "," & wdr("tb2_H060I")
                        FD021F = FD021F & "," & wdr("tb2_H063I")
                        FD021F = FD021F & "," & wdr("tb2_H064I")
                        FD021F = FD021F & "," & wdr("tb2_H065I")
                        FD021F = FD021F & "," & wdr("tb2_H066I")
                        FD021F = FD021F & "," & wdr("tb3_H113I")
                        FD021F = FD021F & "," & wdr("tb3_H114I")
                        FD021F = FD021F & "," & wdr("tb3_H115I")
                        FD021F = FD021F & "," & wdr("tb3_H116I")

                        ' The whole assembled line passes through CNM_CUT before being written,
                        ' and OUTCNT is incremented only after the write succeeds.
                        swFD021F.WriteLine(CNM_CUT(FD021F))
                        OUTCNT += 1

                    Loop
                End If

                ' The file is closed inside the Try so the buffered lines are flushed before rc is
                ' set; clearing swFileOpen next stops the Finally block from closing it again.
                swFD021F.Close()

                swFileOpen = False   'OK

                ' rc becomes True only after the file is closed; on any earlier exception the
                ' Catch rethrows and this Return is never reached.
                rc = True

            Loop While (False)

        'エラー処理
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so callers can still inspect the underlying ODBC or IO error.
            Throw New Exception("基FD021F1続国" & " " & ex.Message, ex)
        Finally
            'ファイルクローズ
            If swFileOpen = True Then
                ' Reached only when an exception left the writer open, so the lines already
                ' written are flushed to disk.
                swFD021F.Close()
            End If

            ' A file with zero written lines is deleted. Otherwise OUTCNT is added to CHKCNT; this
            ' includes the exception case, so the lines written before a failure stay in the file
            ' and in the count.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is released here on both the normal and the exception path; it stays
            ' Nothing only when the writer or the query failed before it was assigned.
            If wdr IsNot Nothing Then
                wdr.Dispose()
            End If

        End Try

        ' False is never actually returned to a caller, because every failure path throws instead.
        Return rc

    End Function
End Class
