' Exports one yearly form, whose fields are spread over two joined tables, into a Shift-JIS CSV
' file with one line per insurer. It covers either a single insurer or every insurer flagged in
' the insurer master. The function builds one SQL query, writes a fixed 107-column header, then
' reads the results, turning each record into a line whose column order follows the header rather
' than the select list. It relies on class-level members of CSVCLASS: DBC runs the query, OUTCNT
' counts the lines this call writes, and CHKCNT keeps a running total across calls. A file that
' ends with no data lines, or that was still open when an error struck, is deleted.
Imports System.IO
Imports System.Text
Imports HUtility
Imports CHKIB.COMMON
Imports HIHOKEN.HIHO01

Partial Public Class CSVCLASS

    ''' <summary>
    ''' The function either returns True or throws, so the False assigned below is never what a
    ''' caller receives. g選択 picks the filter: 0 selects the single insurer in pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1
    ''' selects every insurer of the prefecture whose master SEL is 1, and any other value matches
    ''' no row.
    ''' </summary>
    Public Function 基23F1続CSV出力(ByVal g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTSTR As String = ""
        Dim mySw As StreamWriter = Nothing  'CSVファイルライター
        ' IsOpen tracks whether mySw still needs closing; the Finally block also reads it to
        ' decide whether the output file is incomplete and must be deleted.
        Dim IsOpen As Boolean = False
        Dim SEIYMD As Date

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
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
        SQL = SQL & ",tb1.H04101 As tb1_H04101"
        ' tb2 supplies the 053 to 060 fields of each group; the tb1_/tb2_ alias prefix keeps the
        ' two tables' columns apart in the reader.
        SQL = SQL & ",tb2.H05301 As tb2_H05301"
        SQL = SQL & ",tb2.H05401 As tb2_H05401"
        SQL = SQL & ",tb2.H05501 As tb2_H05501"
        SQL = SQL & ",tb2.H05601 As tb2_H05601"
        SQL = SQL & ",tb2.H05701 As tb2_H05701"
        SQL = SQL & ",tb2.H05801 As tb2_H05801"
        SQL = SQL & ",tb2.H05901 As tb2_H05901"
        SQL = SQL & ",tb2.H06001 As tb2_H06001"
        ' Suffix 02 fields feed the A-labelled CSV columns, 03 feeds B and 04 feeds C, while
        ' suffix 01 feeds the unlettered ones.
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
        SQL = SQL & ",tb1.H04102 As tb1_H04102"
        SQL = SQL & ",tb2.H05302 As tb2_H05302"
        SQL = SQL & ",tb2.H05402 As tb2_H05402"
        SQL = SQL & ",tb2.H05502 As tb2_H05502"
        SQL = SQL & ",tb2.H05602 As tb2_H05602"
        SQL = SQL & ",tb2.H05702 As tb2_H05702"
        SQL = SQL & ",tb2.H05802 As tb2_H05802"
        SQL = SQL & ",tb2.H05902 As tb2_H05902"
        SQL = SQL & ",tb2.H06002 As tb2_H06002"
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
        SQL = SQL & ",tb1.H04103 As tb1_H04103"
        SQL = SQL & ",tb2.H05303 As tb2_H05303"
        SQL = SQL & ",tb2.H05403 As tb2_H05403"
        SQL = SQL & ",tb2.H05503 As tb2_H05503"
        SQL = SQL & ",tb2.H05603 As tb2_H05603"
        SQL = SQL & ",tb2.H05703 As tb2_H05703"
        SQL = SQL & ",tb2.H05803 As tb2_H05803"
        SQL = SQL & ",tb2.H05903 As tb2_H05903"
        SQL = SQL & ",tb2.H06003 As tb2_H06003"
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
        SQL = SQL & ",tb1.H04104 As tb1_H04104"
        SQL = SQL & ",tb2.H05304 As tb2_H05304"
        SQL = SQL & ",tb2.H05404 As tb2_H05404"
        SQL = SQL & ",tb2.H05504 As tb2_H05504"
        SQL = SQL & ",tb2.H05604 As tb2_H05604"
        SQL = SQL & ",tb2.H05704 As tb2_H05704"
        SQL = SQL & ",tb2.H05804 As tb2_H05804"
        SQL = SQL & ",tb2.H05904 As tb2_H05904"
        SQL = SQL & ",tb2.H06004 As tb2_H06004"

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
        SQL = SQL & ",tb2.H053I As tb2_H053I"
        SQL = SQL & ",tb2.H054I As tb2_H054I"
        SQL = SQL & ",tb2.H055I As tb2_H055I"
        SQL = SQL & ",tb2.H056I As tb2_H056I"
        SQL = SQL & ",tb2.H057I As tb2_H057I"
        SQL = SQL & ",tb2.H058I As tb2_H058I"
        SQL = SQL & ",tb2.H059I As tb2_H059I"
        SQL = SQL & ",tb2.H060I As tb2_H060I"
        SQL = SQL & " from 様式23HF01N As tb1 "
        ' This is an inner join: a year, prefecture and insurer combination present in only one of
        ' the two tables yields no CSV line.
        SQL = SQL & " inner join 様式23HF012N As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The year is embedded as a quoted literal with single quotes doubled, so O'X becomes
        ' 'O''X'. The two numbers pass through Val, so "13" gives 13 and a blank or non-numeric
        ' string gives 0. g選択 is written in as a constant, so with 1 the text reads (1=0 and ...)
        ' or (1=1 and ...=1), which disables the first branch. An insurer with no master row
        ' yields a null SEL and is excluded.
        SQL = SQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                    "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   ((" & CStr(g選択) & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & CStr(g選択) & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' Sorting by the three key columns sets the order of lines in the file: year, then
        ' prefecture, then insurer.
        SQL = SQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F1続CSV出力 = False

        ''# filePath(ファイルのパス)

        Dim enc As Encoding = Encoding.GetEncoding(932)

        ' Code page 932 is Japanese Shift-JIS, and False overwrites any existing file at pPATH.
        ' The writer is opened before the Try, so if it cannot be created the exception escapes
        ' without the name prefix and the cleanup in Finally does not run.
        mySw = New StreamWriter(pPATH, False, enc)
        IsOpen = True

        Try

            Dim WSTR As String = ""

            WSTR = ""
            WSTR = WSTR & """年度"""                 'ヘッダー印字
            WSTR = WSTR & ",""都道府県番号"""
            WSTR = WSTR & ",""市町村番号"""
            WSTR = WSTR & ",""市町村名"""
            WSTR = WSTR & ",""#010"""
            WSTR = WSTR & ",""#011"""
            WSTR = WSTR & ",""#012"""
            WSTR = WSTR & ",""#013"""
            WSTR = WSTR & ",""#014"""
            WSTR = WSTR & ",""#015"""
            WSTR = WSTR & ",""#016"""
            WSTR = WSTR & ",""#017"""
            WSTR = WSTR & ",""#018"""
            WSTR = WSTR & ",""#019"""
            WSTR = WSTR & ",""#020"""
            WSTR = WSTR & ",""#022"""
            WSTR = WSTR & ",""#053"""
            WSTR = WSTR & ",""#054"""
            WSTR = WSTR & ",""#055"""
            WSTR = WSTR & ",""#056"""
            WSTR = WSTR & ",""#057"""
            WSTR = WSTR & ",""#058"""
            WSTR = WSTR & ",""#059"""
            WSTR = WSTR & ",""#060"""
            ' #041 closes each group even though its field comes before the tb2 fields in the
            ' select list; the line-building code below follows this header position.
            WSTR = WSTR & ",""#041"""
            WSTR = WSTR & ",""#010A"""
            WSTR = WSTR & ",""#011A"""
            WSTR = WSTR & ",""#012A"""
            WSTR = WSTR & ",""#013A"""
            WSTR = WSTR & ",""#014A"""
            WSTR = WSTR & ",""#015A"""
            WSTR = WSTR & ",""#016A"""
            WSTR = WSTR & ",""#017A"""
            WSTR = WSTR & ",""#018A"""
            WSTR = WSTR & ",""#019A"""
            WSTR = WSTR & ",""#020A"""
            WSTR = WSTR & ",""#022A"""
            WSTR = WSTR & ",""#053A"""
            WSTR = WSTR & ",""#054A"""
            WSTR = WSTR & ",""#055A"""
            WSTR = WSTR & ",""#056A"""
            WSTR = WSTR & ",""#057A"""
            WSTR = WSTR & ",""#058A"""
            WSTR = WSTR & ",""#059A"""
            WSTR = WSTR & ",""#060A"""
            WSTR = WSTR & ",""#041A"""
            WSTR = WSTR & ",""#010B"""
            WSTR = WSTR & ",""#011B"""
            WSTR = WSTR & ",""#012B"""
            WSTR = WSTR & ",""#013B"""
            WSTR = WSTR & ",""#014B"""
            WSTR = WSTR & ",""#015B"""
            WSTR = WSTR & ",""#016B"""
            WSTR = WSTR & ",""#017B"""
            WSTR = WSTR & ",""#018B"""
            WSTR = WSTR & ",""#019B"""
            WSTR = WSTR & ",""#020B"""
            WSTR = WSTR & ",""#022B"""
            WSTR = WSTR & ",""#053B"""
            WSTR = WSTR & ",""#054B"""
            WSTR = WSTR & ",""#055B"""
            WSTR = WSTR & ",""#056B"""
            WSTR = WSTR & ",""#057B"""
            WSTR = WSTR & ",""#058B"""
            WSTR = WSTR & ",""#059B"""
            WSTR = WSTR & ",""#060B"""
            WSTR = WSTR & ",""#041B"""
            WSTR = WSTR & ",""#010C"""
            WSTR = WSTR & ",""#011C"""
            WSTR = WSTR & ",""#012C"""
            WSTR = WSTR & ",""#013C"""
            WSTR = WSTR & ",""#014C"""
            WSTR = WSTR & ",""#015C"""
            WSTR = WSTR & ",""#016C"""
            WSTR = WSTR & ",""#017C"""
            WSTR = WSTR & ",""#018C"""
            WSTR = WSTR & ",""#019C"""
            WSTR = WSTR & ",""#020C"""
            WSTR = WSTR & ",""#022C"""
            WSTR = WSTR & ",""#053C"""
            WSTR = WSTR & ",""#054C"""
            WSTR = WSTR & ",""#055C"""
            WSTR = WSTR & ",""#056C"""
            WSTR = WSTR & ",""#057C"""
            WSTR = WSTR & ",""#058C"""
            WSTR = WSTR & ",""#059C"""
            WSTR = WSTR & ",""#060C"""
            WSTR = WSTR & ",""#041C"""

            WSTR = WSTR & ",""#011I"""
            WSTR = WSTR & ",""#012I"""
            WSTR = WSTR & ",""#013I"""
            WSTR = WSTR & ",""#014I"""
            WSTR = WSTR & ",""#015I"""
            WSTR = WSTR & ",""#016I"""
            WSTR = WSTR & ",""#017I"""
            WSTR = WSTR & ",""#018I"""
            WSTR = WSTR & ",""#019I"""
            WSTR = WSTR & ",""#020I"""
            WSTR = WSTR & ",""#022I"""
            WSTR = WSTR & ",""#053I"""
            WSTR = WSTR & ",""#054I"""
            WSTR = WSTR & ",""#055I"""
            WSTR = WSTR & ",""#056I"""
            WSTR = WSTR & ",""#057I"""
            WSTR = WSTR & ",""#058I"""
            WSTR = WSTR & ",""#059I"""
            WSTR = WSTR & ",""#060I"""

            mySw.WriteLine(WSTR)    'ヘッダー行
            ' OUTCNT is reset only after the header line has been written. It is a class-level
            ' counter that Finally reads to decide between deleting the file and adding to CHKCNT.
            OUTCNT = 0

            ' DBC.ExecuteSql2 returns the open reader, which is disposed in Finally whether or not
            ' the loop finishes.
            dr = DBC.ExecuteSql2(SQL)

            ' With no matching rows the loop is skipped, OUTCNT stays 0 and the header-only file
            ' is deleted in Finally.
            If dr.HasRows Then

                While dr.Read

                    SEIYMD = dr("tb1_年度")

                    OUTSTR = ""
                    ' The year column goes through GetWareki2 with the "ggJJ年度" pattern and is
                    ' written between double quotes.
                    OUTSTR = OUTSTR & """" & GetWareki2(dr("tb1_年度"), "ggJJ年度") & """"
                    ' Val gives a Double, so the format pads with zeros: prefecture 1 becomes "01"
                    ' and insurer 5 becomes "005".
                    OUTSTR = OUTSTR & "," & (Val(dr("tb1_都道府県番号"))).ToString("00")
                    OUTSTR = OUTSTR & "," & (Val(dr("tb1_保険者番号"))).ToString("000")
                    ' The insurer name comes from a separate Refer lookup of HNM in 保険者マスタ, keyed
                    ' by this row's TCD and HCD. That is one extra query per exported line.
                    OUTSTR = OUTSTR & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & dr("tb1_都道府県番号") & " AND " & "HCD" & "=" & dr("tb1_保険者番号")) & """"
                    ' Only the 010 field of each group is treated as text. When it is non-null and
                    ' non-empty it is wrapped in quotes with inner quotes doubled, so a"b is
                    ' written as "a""b"; otherwise the field is left empty. The rest of the group
                    ' is appended unquoted.
                    OUTSTR = OUTSTR & "," & If(Not IsDBNull(dr("tb1_H01001")) AndAlso dr("tb1_H01001").Length > 0, """" & Replace(CStr(dr("tb1_H01001")), """", """""") & """", "")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01101")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01201")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01301")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01401")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01501")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01601")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01701")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01801")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01901")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02001")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02201")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05301")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05401")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05501")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05601")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05701")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05801")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05901")
                    OUTSTR = OUTSTR & "," & dr("tb2_H06001")
                    ' H041 is appended after the tb2 fields here so that it sits under the #041
                    ' header, though it was selected before them.
                    OUTSTR = OUTSTR & "," & dr("tb1_H04101")

                    ' The same pattern builds the A group from the 02 fields: the quoted 010
                    ' field, tb1 011 to 022, tb2 053 to 060, then 041.
                    OUTSTR = OUTSTR & "," & If(Not IsDBNull(dr("tb1_H01002")) AndAlso dr("tb1_H01002").Length > 0, """" & Replace(CStr(dr("tb1_H01002")), """", """""") & """", "")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01102")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01202")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01302")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01402")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01502")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01602")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01702")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01802")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01902")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02002")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02202")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05302")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05402")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05502")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05602")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05702")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05802")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05902")
                    OUTSTR = OUTSTR & "," & dr("tb2_H06002")
                    OUTSTR = OUTSTR & "," & dr("tb1_H04102")

                    ' The B group is built the same way from the 03 fields.
                    OUTSTR = OUTSTR & "," & If(Not IsDBNull(dr("tb1_H01003")) AndAlso dr("tb1_H01003").Length > 0, """" & Replace(CStr(dr("tb1_H01003")), """", """""") & """", "")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01103")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01203")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01303")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01403")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01503")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01603")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01703")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01803")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01903")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02003")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02203")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05303")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05403")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05503")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05603")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05703")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05803")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05903")
                    OUTSTR = OUTSTR & "," & dr("tb2_H06003")
                    OUTSTR = OUTSTR & "," & dr("tb1_H04103")

                    ' The C group is built the same way from the 04 fields.
                    OUTSTR = OUTSTR & "," & If(Not IsDBNull(dr("tb1_H01004")) AndAlso dr("tb1_H01004").Length > 0, """" & Replace(CStr(dr("tb1_H01004")), """", """""") & """", "")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01104")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01204")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01304")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01404")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01504")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01604")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01704")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01804")
                    OUTSTR = OUTSTR & "," & dr("tb1_H01904")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02004")
                    OUTSTR = OUTSTR & "," & dr("tb1_H02204")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05304")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05404")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05504")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05604")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05704")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05804")
                    OUTSTR = OUTSTR & "," & dr("tb2_H05904")
                    OUTSTR = OUTSTR & "," & dr("tb2_H06004")
                    OUTSTR = OUTSTR & "," & dr("tb1_H04104")

                    OUTSTR = OUTSTR & "," & dr("tb1_H011I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H012I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H013I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H014I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H015I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H016I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H017I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H018I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H019I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H020I")
                    OUTSTR = OUTSTR & "," & dr("tb1_H022I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H053I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H054I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H055I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H056I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H057I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H058I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H059I")
                    OUTSTR = OUTSTR & "," & dr("tb2_H060I")

                    ' The finished line passes through CNM_CUT before it is written; each record
                    ' yields exactly one WriteLine.
                    mySw.WriteLine(CNM_CUT(OUTSTR))

                    ' OUTCNT counts only lines that reached WriteLine, so an error mid-loop leaves
                    ' it at the number already written.
                    OUTCNT = OUTCNT + 1

                End While

            End If

            ' Closing here, inside the Try, flushes the file and clears IsOpen, which marks the
            ' export as complete for the Finally block.
            mySw.Close()
            IsOpen = False

        Catch ex As Exception

            ' The function name is prefixed to the message and the original exception is kept as
            ' InnerException. Finally still runs before the new exception leaves.
            Throw New Exception("基23F1続CSV出力 " & ex.Message, ex)

        Finally

            ' This only happens when the Try was left early; closing the handle first lets the
            ' partial file be deleted below.
            If IsOpen Then mySw.Close()
            ' When no data rows were written, the header-only file is deleted. This also happens
            ' when an error occurs before the writer was closed in the Try block, whatever the
            ' row count. Otherwise the rows are added to the running total in CHKCNT.
            If OUTCNT = 0 Or IsOpen Then
                If File.Exists(pPATH) = True Then File.Delete(pPATH)
            Else
                ' CHKCNT is not reset in this function, so it sums the lines written across
                ' successful calls.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file decision, and only if ExecuteSql2 was
            ' reached.
            If dr IsNot Nothing Then dr.Dispose()

        End Try

        基23F1続CSV出力 = True

    End Function

End Class
