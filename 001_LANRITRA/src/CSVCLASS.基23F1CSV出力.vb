' Exports one CSV file of form 23 figures for a given year and prefecture, drawn from 様式23HF01
' joined to 様式23HF012 on year, prefecture number and insurer number. The method builds the query
' as text, writes a quoted header row in code page 932 (Shift_JIS), then appends one line per
' joined row in year, prefecture and insurer order. OUTCNT counts the data lines written in this
' call, and the Finally block uses it either to delete the file or to add the count to CHKCNT.
' Rows come from DBC.ExecuteSql2 and each insurer name from Refer.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class CSVCLASS
    ''' <summary>
    ''' g選択 picks the filter: 0 exports the single insurer pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 exports every insurer
    ''' whose 保険者マスタ row has SEL=1, and any other value matches no row, so the export comes out
    ''' empty. The result is True whenever the body finishes, including the empty case where the
    ''' file is removed, so callers tell the cases apart through OUTCNT. Failures reach the caller
    ''' as exceptions rather than as a False result.
    ''' </summary>
    Public Function 基23F1CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim objReader As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim A1 As String = ""
        ' IsOpen stays True until the normal-path Close, telling the Finally block whether the
        ' writer still has to be closed.
        Dim IsOpen As Boolean = False

        ' The order of the SELECT list does not shape the output: each value is read back by its
        ' tb1_/tb2_ alias, and the CSV field order is fixed by the row-building code in the loop.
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

        SQL = SQL & ",tb2.H05301 As tb2_H05301"
        SQL = SQL & ",tb2.H05401 As tb2_H05401"
        SQL = SQL & ",tb2.H05501 As tb2_H05501"
        SQL = SQL & ",tb2.H05601 As tb2_H05601"
        SQL = SQL & ",tb2.H05701 As tb2_H05701"
        SQL = SQL & ",tb2.H05801 As tb2_H05801"
        SQL = SQL & ",tb2.H05901 As tb2_H05901"
        SQL = SQL & ",tb2.H06001 As tb2_H06001"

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

        SQL = SQL & " from 様式23HF01 As tb1 "
        ' With an inner join, a 様式23HF01 row that has no 様式23HF012 row for the same year,
        ' prefecture and insurer is not exported.
        SQL = SQL & " inner join 様式23HF012 As tb2 On tb1.年度 =  tb2.年度 And tb1.都道府県番号 =  tb2.都道府県番号 And tb1.保険者番号 =  tb2.保険者番号"
        ' The year goes in as a quoted literal with single quotes doubled (O'X becomes 'O''X').
        ' Prefecture and insurer numbers pass through Val, so "07" is embedded as 7, and text with
        ' no leading digits becomes 0. g選択 is pasted in as a number, so the database evaluates the
        ' OR: 0 keeps the one insurer, and 1 keeps insurers flagged SEL=1 in 保険者マスタ for the same
        ' TCD and HCD.
        SQL = SQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString() & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' Sorting on the three join keys gives the CSV lines a stable key order.
        SQL = SQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基23F1CSV出力 = False

        'CSVファイル出力
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created before the Try, so a bad path throws straight to the caller
        ' without the wrapped message and without the Finally cleanup. False as the second
        ' argument overwrites any existing file at pPATH.
        Dim fi As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, encoding)

        IsOpen = True
        'ファイルオープン

        Try
            Dim wrS As String = ""

            wrS = ""
            wrS = wrS & """年度"""
            wrS = wrS & ",""都道府県番号"""
            wrS = wrS & ",""市町村番号"""
            wrS = wrS & ",""市町村名"""
            wrS = wrS & ",""#010"""
            wrS = wrS & ",""#011"""
            wrS = wrS & ",""#012"""
            wrS = wrS & ",""#013"""
            wrS = wrS & ",""#014"""
            wrS = wrS & ",""#015"""
            wrS = wrS & ",""#016"""
            wrS = wrS & ",""#017"""
            wrS = wrS & ",""#018"""
            wrS = wrS & ",""#019"""
            wrS = wrS & ",""#020"""
            wrS = wrS & ",""#022"""
            wrS = wrS & ",""#053"""
            wrS = wrS & ",""#054"""
            wrS = wrS & ",""#055"""
            wrS = wrS & ",""#056"""
            wrS = wrS & ",""#057"""
            wrS = wrS & ",""#058"""
            wrS = wrS & ",""#059"""
            wrS = wrS & ",""#060"""
            wrS = wrS & ",""#041"""

            ' The A group pairs with the …02 database columns, B with …03 and C with …04, while
            ' the unsuffixed group uses …01.
            wrS = wrS & ",""#010A"""
            wrS = wrS & ",""#011A"""
            wrS = wrS & ",""#012A"""
            wrS = wrS & ",""#013A"""
            wrS = wrS & ",""#014A"""
            wrS = wrS & ",""#015A"""
            wrS = wrS & ",""#016A"""
            wrS = wrS & ",""#017A"""
            wrS = wrS & ",""#018A"""
            wrS = wrS & ",""#019A"""
            wrS = wrS & ",""#020A"""
            wrS = wrS & ",""#022A"""
            wrS = wrS & ",""#053A"""
            wrS = wrS & ",""#054A"""
            wrS = wrS & ",""#055A"""
            wrS = wrS & ",""#056A"""
            wrS = wrS & ",""#057A"""
            wrS = wrS & ",""#058A"""
            wrS = wrS & ",""#059A"""
            wrS = wrS & ",""#060A"""
            wrS = wrS & ",""#041A"""

            wrS = wrS & ",""#010B"""
            wrS = wrS & ",""#011B"""
            wrS = wrS & ",""#012B"""
            wrS = wrS & ",""#013B"""
            wrS = wrS & ",""#014B"""
            wrS = wrS & ",""#015B"""
            wrS = wrS & ",""#016B"""
            wrS = wrS & ",""#017B"""
            wrS = wrS & ",""#018B"""
            wrS = wrS & ",""#019B"""
            wrS = wrS & ",""#020B"""
            wrS = wrS & ",""#022B"""
            wrS = wrS & ",""#053B"""
            wrS = wrS & ",""#054B"""
            wrS = wrS & ",""#055B"""
            wrS = wrS & ",""#056B"""
            wrS = wrS & ",""#057B"""
            wrS = wrS & ",""#058B"""
            wrS = wrS & ",""#059B"""
            wrS = wrS & ",""#060B"""
            wrS = wrS & ",""#041B"""

            wrS = wrS & ",""#010C"""
            wrS = wrS & ",""#011C"""
            wrS = wrS & ",""#012C"""
            wrS = wrS & ",""#013C"""
            wrS = wrS & ",""#014C"""
            wrS = wrS & ",""#015C"""
            wrS = wrS & ",""#016C"""
            wrS = wrS & ",""#017C"""
            wrS = wrS & ",""#018C"""
            wrS = wrS & ",""#019C"""
            wrS = wrS & ",""#020C"""
            wrS = wrS & ",""#022C"""
            wrS = wrS & ",""#053C"""
            wrS = wrS & ",""#054C"""
            wrS = wrS & ",""#055C"""
            wrS = wrS & ",""#056C"""
            wrS = wrS & ",""#057C"""
            wrS = wrS & ",""#058C"""
            wrS = wrS & ",""#059C"""
            wrS = wrS & ",""#060C"""
            wrS = wrS & ",""#041C"""

            wrS = wrS & ",""#011I"""
            wrS = wrS & ",""#012I"""
            wrS = wrS & ",""#013I"""
            wrS = wrS & ",""#014I"""
            wrS = wrS & ",""#015I"""
            wrS = wrS & ",""#016I"""
            wrS = wrS & ",""#017I"""
            wrS = wrS & ",""#018I"""
            wrS = wrS & ",""#019I"""
            wrS = wrS & ",""#020I"""
            wrS = wrS & ",""#022I"""
            wrS = wrS & ",""#053I"""
            wrS = wrS & ",""#054I"""
            wrS = wrS & ",""#055I"""
            wrS = wrS & ",""#056I"""
            wrS = wrS & ",""#057I"""
            wrS = wrS & ",""#058I"""
            wrS = wrS & ",""#059I"""
            wrS = wrS & ",""#060I"""
            ' The header is written before the query runs, so the file already exists on disk when
            ' ExecuteSql2 is called.
            fi.WriteLine(wrS)
            'ヘッダー出力

            OUTCNT = 0

            ' OUTCNT was reset just above, so it counts only this call's data lines. If
            ' ExecuteSql2 throws, control goes to the Catch with only the header in the file.
            objReader = DBC.ExecuteSql2(SQL)

            ' When there are no rows, the loop never runs and OUTCNT stays 0, so the Finally block
            ' treats the export as empty.
            If objReader.HasRows = True Then

                While objReader.Read

                    Dim KDT As Date
                    KDT = objReader("tb1_年度")

                    ' A1 is declared outside the loop, so it has to be cleared for each row.
                    A1 = ""

                    ' The year field is the text GetWareki2 returns for the pattern "ggJJ年度",
                    ' wrapped in double quotes.
                    A1 = A1 & """" & GetWareki2(objReader("tb1_年度"), "ggJJ年度") & """"

                    ' Val then the "00" format pads to at least two digits: 5 becomes "05", 13
                    ' stays "13", and 123 prints in full as "123".
                    A1 = A1 & "," & Val(objReader("tb1_都道府県番号")).ToString("00")

                    ' The insurer number is padded the same way to three digits: 7 becomes "007"
                    ' and 42 becomes "042".
                    A1 = A1 & "," & Val(objReader("tb1_保険者番号")).ToString("000")

                    ' Refer receives the table, column HNM and a condition built from this row's
                    ' raw prefecture and insurer values, for example TCD=13 AND HCD=7. Its result
                    ' is wrapped in double quotes.
                    A1 = A1 & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & objReader("tb1_都道府県番号") & " AND " & "HCD" & "=" & objReader("tb1_保険者番号")) & """"

                    ' The H010 columns are the only quoted data fields. A non-null, non-empty
                    ' value is wrapped in double quotes with inner quotes doubled (ab"c becomes
                    ' "ab""c"), while DBNull or an empty string leaves the field blank. AndAlso
                    ' keeps .Length from being evaluated on DBNull.
                    A1 = A1 & "," & If(Not IsDBNull(objReader("tb1_H01001")) AndAlso objReader("tb1_H01001").Length > 0, """" & Replace(CStr(objReader("tb1_H01001")), """", """""") & """", "")
                    ' The remaining fields are appended exactly as returned, with no quoting or
                    ' padding.
                    A1 = A1 & "," & objReader("tb1_H01101")
                    A1 = A1 & "," & objReader("tb1_H01201")
                    A1 = A1 & "," & objReader("tb1_H01301")
                    A1 = A1 & "," & objReader("tb1_H01401")
                    A1 = A1 & "," & objReader("tb1_H01501")
                    A1 = A1 & "," & objReader("tb1_H01601")
                    A1 = A1 & "," & objReader("tb1_H01701")
                    A1 = A1 & "," & objReader("tb1_H01801")
                    A1 = A1 & "," & objReader("tb1_H01901")
                    A1 = A1 & "," & objReader("tb1_H02001")
                    A1 = A1 & "," & objReader("tb1_H02201")
                    A1 = A1 & "," & objReader("tb2_H05301")
                    A1 = A1 & "," & objReader("tb2_H05401")
                    A1 = A1 & "," & objReader("tb2_H05501")
                    A1 = A1 & "," & objReader("tb2_H05601")
                    A1 = A1 & "," & objReader("tb2_H05701")
                    A1 = A1 & "," & objReader("tb2_H05801")
                    A1 = A1 & "," & objReader("tb2_H05901")
                    A1 = A1 & "," & objReader("tb2_H06001")
                    ' #041 is appended after the eight tb2 fields, following the header order
                    ' rather than the SELECT order.
                    A1 = A1 & "," & objReader("tb1_H04101")

                    ' The second group (header suffix A) reads the …02 columns in the same layout
                    ' as the first.
                    A1 = A1 & "," & If(Not IsDBNull(objReader("tb1_H01002")) AndAlso objReader("tb1_H01002").Length > 0, """" & Replace(CStr(objReader("tb1_H01002")), """", """""") & """", "")
                    A1 = A1 & "," & objReader("tb1_H01102")
                    A1 = A1 & "," & objReader("tb1_H01202")
                    A1 = A1 & "," & objReader("tb1_H01302")
                    A1 = A1 & "," & objReader("tb1_H01402")
                    A1 = A1 & "," & objReader("tb1_H01502")
                    A1 = A1 & "," & objReader("tb1_H01602")
                    A1 = A1 & "," & objReader("tb1_H01702")
                    A1 = A1 & "," & objReader("tb1_H01802")
                    A1 = A1 & "," & objReader("tb1_H01902")
                    A1 = A1 & "," & objReader("tb1_H02002")
                    A1 = A1 & "," & objReader("tb1_H02202")
                    A1 = A1 & "," & objReader("tb2_H05302")
                    A1 = A1 & "," & objReader("tb2_H05402")
                    A1 = A1 & "," & objReader("tb2_H05502")
                    A1 = A1 & "," & objReader("tb2_H05602")
                    A1 = A1 & "," & objReader("tb2_H05702")
                    A1 = A1 & "," & objReader("tb2_H05802")
                    A1 = A1 & "," & objReader("tb2_H05902")
                    A1 = A1 & "," & objReader("tb2_H06002")
                    A1 = A1 & "," & objReader("tb1_H04102")

                    ' The third group (suffix B) reads the …03 columns.
                    A1 = A1 & "," & If(Not IsDBNull(objReader("tb1_H01003")) AndAlso objReader("tb1_H01003").Length > 0, """" & Replace(CStr(objReader("tb1_H01003")), """", """""") & """", "")
                    A1 = A1 & "," & objReader("tb1_H01103")
                    A1 = A1 & "," & objReader("tb1_H01203")
                    A1 = A1 & "," & objReader("tb1_H01303")
                    A1 = A1 & "," & objReader("tb1_H01403")
                    A1 = A1 & "," & objReader("tb1_H01503")
                    A1 = A1 & "," & objReader("tb1_H01603")
                    A1 = A1 & "," & objReader("tb1_H01703")
                    A1 = A1 & "," & objReader("tb1_H01803")
                    A1 = A1 & "," & objReader("tb1_H01903")
                    A1 = A1 & "," & objReader("tb1_H02003")
                    A1 = A1 & "," & objReader("tb1_H02203")
                    A1 = A1 & "," & objReader("tb2_H05303")
                    A1 = A1 & "," & objReader("tb2_H05403")
                    A1 = A1 & "," & objReader("tb2_H05503")
                    A1 = A1 & "," & objReader("tb2_H05603")
                    A1 = A1 & "," & objReader("tb2_H05703")
                    A1 = A1 & "," & objReader("tb2_H05803")
                    A1 = A1 & "," & objReader("tb2_H05903")
                    A1 = A1 & "," & objReader("tb2_H06003")
                    A1 = A1 & "," & objReader("tb1_H04103")

                    ' The fourth group (suffix C) reads the …04 columns.
                    A1 = A1 & "," & If(Not IsDBNull(objReader("tb1_H01004")) AndAlso objReader("tb1_H01004").Length > 0, """" & Replace(CStr(objReader("tb1_H01004")), """", """""") & """", "")
                    A1 = A1 & "," & objReader("tb1_H01104")
                    A1 = A1 & "," & objReader("tb1_H01204")
                    A1 = A1 & "," & objReader("tb1_H01304")
                    A1 = A1 & "," & objReader("tb1_H01404")
                    A1 = A1 & "," & objReader("tb1_H01504")
                    A1 = A1 & "," & objReader("tb1_H01604")
                    A1 = A1 & "," & objReader("tb1_H01704")
                    A1 = A1 & "," & objReader("tb1_H01804")
                    A1 = A1 & "," & objReader("tb1_H01904")
                    A1 = A1 & "," & objReader("tb1_H02004")
                    A1 = A1 & "," & objReader("tb1_H02204")
                    A1 = A1 & "," & objReader("tb2_H05304")
                    A1 = A1 & "," & objReader("tb2_H05404")
                    A1 = A1 & "," & objReader("tb2_H05504")
                    A1 = A1 & "," & objReader("tb2_H05604")
                    A1 = A1 & "," & objReader("tb2_H05704")
                    A1 = A1 & "," & objReader("tb2_H05804")
                    A1 = A1 & "," & objReader("tb2_H05904")
                    A1 = A1 & "," & objReader("tb2_H06004")
                    A1 = A1 & "," & objReader("tb1_H04104")

                    A1 = A1 & "," & objReader("tb1_H011I")
                    A1 = A1 & "," & objReader("tb1_H012I")
                    A1 = A1 & "," & objReader("tb1_H013I")
                    A1 = A1 & "," & objReader("tb1_H014I")
                    A1 = A1 & "," & objReader("tb1_H015I")
                    A1 = A1 & "," & objReader("tb1_H016I")
                    A1 = A1 & "," & objReader("tb1_H017I")
                    A1 = A1 & "," & objReader("tb1_H018I")
                    A1 = A1 & "," & objReader("tb1_H019I")
                    A1 = A1 & "," & objReader("tb1_H020I")
                    A1 = A1 & "," & objReader("tb1_H022I")
                    A1 = A1 & "," & objReader("tb2_H053I")
                    A1 = A1 & "," & objReader("tb2_H054I")
                    A1 = A1 & "," & objReader("tb2_H055I")
                    A1 = A1 & "," & objReader("tb2_H056I")
                    A1 = A1 & "," & objReader("tb2_H057I")
                    A1 = A1 & "," & objReader("tb2_H058I")
                    A1 = A1 & "," & objReader("tb2_H059I")
                    A1 = A1 & "," & objReader("tb2_H060I")

                    ' The finished line passes through CNM_CUT before it is written. OUTCNT rises
                    ' only after WriteLine returns, so it counts lines already handed to the
                    ' writer.
                    fi.WriteLine(CNM_CUT(A1))

                    OUTCNT += 1

                End While

            End If

            'ファイルクローズ
            fi.Close()
            ' Clearing the flag right after Close keeps the Finally block from closing the writer
            ' a second time.
            IsOpen = False

        Catch ex As Exception
            OUTCNT = 0
            ' The rethrown exception keeps the original as InnerException and prefixes the method
            ' name to its message, so callers can tell which export failed.
            Throw New Exception("基23F1CSV出力 " & ex.Message, ex)
        Finally
            ' The close must come before the delete test below, because an open writer would keep
            ' the file from being deleted.
            If IsOpen = True Then
                fi.Close()
            End If
            ' This also runs after an error, which sets OUTCNT to 0, so a file with rows written
            ' before the failure is deleted, nothing is added to CHKCNT, and then the exception
            ' still propagates. A file holding just the header row is deleted as well.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                ' This is the only place in the method that touches CHKCNT, and it only adds, so
                ' CHKCNT builds up line counts across successive exports.
                CHKCNT += OUTCNT
            End If

            ' objReader is still Nothing if the failure came before ExecuteSql2 returned, which is
            ' why it is checked before Dispose.
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try


        基23F1CSV出力 = True

    End Function

End Class
