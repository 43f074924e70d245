' Exports the joined rows of 様式24HF03N and 様式24HF032N for one year and prefecture into a CSV file
' encoded with code page 932. The method builds the SELECT text and writes a fixed quoted header
' line. It then streams rows from DBC.ExecuteSql2 and formats each row into one line: four key
' columns, then four repeated groups of measures, one group per column suffix 01 to 04. It shares
' the counters OUTCNT and CHKCNT with the rest of the class. OUTCNT counts the rows this call
' writes, and only a run that ends with rows adds them to CHKCNT. A run that writes no rows, or
' that fails, has its output file deleted in Finally.
Imports System.Data.Odbc
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' 基24F3続CSV出力
    ''' </summary>
    Public Function 基24F3続CSV出力(g選択 As Integer, _
                                  pPATH As String, _
                                  pﾈﾝﾄﾞ As String, _
                                  pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                                  pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Reader returned by DBC.ExecuteSql2. It is declared outside the Try so Finally can
        ' dispose it, and it stays Nothing if the query never runs.
        Dim rs As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' Reused buffer, first for the header line and then for each data line; it is reset to
        ' empty before each line is built.
        Dim strWRK As String = ""

        ' True while sw is open and the normal path has not yet closed it. Finally checks this
        ' flag so the writer is closed once, not twice.
        Dim blnOPEN As Boolean = False

        ' Each alias prefixes the field with its table, tb1_ or tb2_, so the row loop can read
        ' every field by alias. The fields come in four blocks by their final digits 01, 02, 03
        ' and 04, matching the header's plain, A, B and C groups in the same order.
        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H01001 As tb1_H01001"
        strSQL = strSQL & ",tb1.H07101 As tb1_H07101"
        strSQL = strSQL & ",tb1.H07801 As tb1_H07801"
        strSQL = strSQL & ",tb1.H07901 As tb1_H07901"
        strSQL = strSQL & ",tb1.H08001 As tb1_H08001"
        strSQL = strSQL & ",tb2.H11101 As tb2_H11101"
        strSQL = strSQL & ",tb2.H11801 As tb2_H11801"
        strSQL = strSQL & ",tb2.H11901 As tb2_H11901"
        strSQL = strSQL & ",tb2.H12001 As tb2_H12001"
        strSQL = strSQL & ",tb1.H08101 As tb1_H08101"
        strSQL = strSQL & ",tb1.H08801 As tb1_H08801"
        strSQL = strSQL & ",tb1.H08901 As tb1_H08901"
        strSQL = strSQL & ",tb1.H09001 As tb1_H09001"
        strSQL = strSQL & ",tb2.H09101 As tb2_H09101"
        strSQL = strSQL & ",tb2.H09801 As tb2_H09801"
        strSQL = strSQL & ",tb2.H09901 As tb2_H09901"
        strSQL = strSQL & ",tb2.H10001 As tb2_H10001"
        strSQL = strSQL & ",tb2.H10101 As tb2_H10101"
        strSQL = strSQL & ",tb2.H10801 As tb2_H10801"
        strSQL = strSQL & ",tb2.H10901 As tb2_H10901"
        strSQL = strSQL & ",tb2.H11001 As tb2_H11001"
        strSQL = strSQL & ",tb1.H01002 As tb1_H01002"
        strSQL = strSQL & ",tb1.H07102 As tb1_H07102"
        strSQL = strSQL & ",tb1.H07802 As tb1_H07802"
        strSQL = strSQL & ",tb1.H07902 As tb1_H07902"
        strSQL = strSQL & ",tb1.H08002 As tb1_H08002"
        strSQL = strSQL & ",tb2.H11102 As tb2_H11102"
        strSQL = strSQL & ",tb2.H11802 As tb2_H11802"
        strSQL = strSQL & ",tb2.H11902 As tb2_H11902"
        strSQL = strSQL & ",tb2.H12002 As tb2_H12002"
        strSQL = strSQL & ",tb1.H08102 As tb1_H08102"
        strSQL = strSQL & ",tb1.H08802 As tb1_H08802"
        strSQL = strSQL & ",tb1.H08902 As tb1_H08902"
        strSQL = strSQL & ",tb1.H09002 As tb1_H09002"
        strSQL = strSQL & ",tb2.H09102 As tb2_H09102"
        strSQL = strSQL & ",tb2.H09802 As tb2_H09802"
        strSQL = strSQL & ",tb2.H09902 As tb2_H09902"
        strSQL = strSQL & ",tb2.H10002 As tb2_H10002"
        strSQL = strSQL & ",tb2.H10102 As tb2_H10102"
        strSQL = strSQL & ",tb2.H10802 As tb2_H10802"
        strSQL = strSQL & ",tb2.H10902 As tb2_H10902"
        strSQL = strSQL & ",tb2.H11002 As tb2_H11002"
        strSQL = strSQL & ",tb1.H01003 As tb1_H01003"
        strSQL = strSQL & ",tb1.H07103 As tb1_H07103"
        strSQL = strSQL & ",tb1.H07803 As tb1_H07803"
        strSQL = strSQL & ",tb1.H07903 As tb1_H07903"
        strSQL = strSQL & ",tb1.H08003 As tb1_H08003"
        strSQL = strSQL & ",tb2.H11103 As tb2_H11103"
        strSQL = strSQL & ",tb2.H11803 As tb2_H11803"
        strSQL = strSQL & ",tb2.H11903 As tb2_H11903"
        strSQL = strSQL & ",tb2.H12003 As tb2_H12003"
        strSQL = strSQL & ",tb1.H08103 As tb1_H08103"
        strSQL = strSQL & ",tb1.H08803 As tb1_H08803"
        strSQL = strSQL & ",tb1.H08903 As tb1_H08903"
        strSQL = strSQL & ",tb1.H09003 As tb1_H09003"
        strSQL = strSQL & ",tb2.H09103 As tb2_H09103"
        strSQL = strSQL & ",tb2.H09803 As tb2_H09803"
        strSQL = strSQL & ",tb2.H09903 As tb2_H09903"
        strSQL = strSQL & ",tb2.H10003 As tb2_H10003"
        strSQL = strSQL & ",tb2.H10103 As tb2_H10103"
        strSQL = strSQL & ",tb2.H10803 As tb2_H10803"
        strSQL = strSQL & ",tb2.H10903 As tb2_H10903"
        strSQL = strSQL & ",tb2.H11003 As tb2_H11003"
        strSQL = strSQL & ",tb1.H01004 As tb1_H01004"
        strSQL = strSQL & ",tb1.H07104 As tb1_H07104"
        strSQL = strSQL & ",tb1.H07804 As tb1_H07804"
        strSQL = strSQL & ",tb1.H07904 As tb1_H07904"
        strSQL = strSQL & ",tb1.H08004 As tb1_H08004"
        strSQL = strSQL & ",tb2.H11104 As tb2_H11104"
        strSQL = strSQL & ",tb2.H11804 As tb2_H11804"
        strSQL = strSQL & ",tb2.H11904 As tb2_H11904"
        strSQL = strSQL & ",tb2.H12004 As tb2_H12004"
        strSQL = strSQL & ",tb1.H08104 As tb1_H08104"
        strSQL = strSQL & ",tb1.H08804 As tb1_H08804"
        strSQL = strSQL & ",tb1.H08904 As tb1_H08904"
        strSQL = strSQL & ",tb1.H09004 As tb1_H09004"
        strSQL = strSQL & ",tb2.H09104 As tb2_H09104"
        strSQL = strSQL & ",tb2.H09804 As tb2_H09804"
        strSQL = strSQL & ",tb2.H09904 As tb2_H09904"
        strSQL = strSQL & ",tb2.H10004 As tb2_H10004"
        strSQL = strSQL & ",tb2.H10104 As tb2_H10104"
        strSQL = strSQL & ",tb2.H10804 As tb2_H10804"
        strSQL = strSQL & ",tb2.H10904 As tb2_H10904"
        strSQL = strSQL & ",tb2.H11004 As tb2_H11004"
        strSQL = strSQL & " from 様式24HF03N As tb1 "
        ' Inner join on year, prefecture and insurer, so a key present in only one of the two
        ' tables produces no line.
        strSQL = strSQL & " inner join 様式24HF032N As tb2 On tb1.年度 =  tb2.年度"
        strSQL = strSQL & " And tb1.都道府県番号 =  tb2.都道府県番号"
        strSQL = strSQL & " And tb1.保険者番号 =  tb2.保険者番号"
        '2021/01/31 CHK037-kokuho 【様式24HF3-2】
        strSQL = strSQL & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        ' The WHERE clause above picks the rows. The year is quoted text with single quotes
        ' doubled, and the prefecture and insurer numbers go through Val, so non-numeric input
        ' becomes 0. When g選択 is 0, only the given insurer is kept. When it is 1, every insurer
        ' whose 保険者マスタ SEL is 1 for that prefecture is kept. Any other value matches nothing.
        ' Example: year 2020, prefecture 13, insurer 101 and g選択 0 give tb1.年度='2020' and
        ' tb1.都道府県番号=13, with the 0=0 branch requiring 保険者番号=101.
        strSQL = strSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基24F3続CSV出力 = False
        ' Code page 932 applies to the header and the data lines alike.
        Dim enc As Encoding = Encoding.GetEncoding(932)   '文字コードを指定
        ' With append set to False, an existing file at pPATH is overwritten. The writer is
        ' created before the Try, so a failure to open it leaves the method without running
        ' Finally.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)
        blnOPEN = True
        Try
            'ヘッダー出力()
            strWRK = ""
            '年度,都道府県,市町村,市町村名
            strWRK = strWRK & """" & "年度" & """"
            strWRK = strWRK & "," & """" & "都道府県番号" & """"
            strWRK = strWRK & "," & """" & "市町村番号" & """"
            strWRK = strWRK & "," & """" & "市町村名" & """"
            'tb1_H**
            strWRK = strWRK & "," & """" & "#070" & """"
            strWRK = strWRK & "," & """" & "#071" & """"
            strWRK = strWRK & "," & """" & "#078" & """"
            strWRK = strWRK & "," & """" & "#079" & """"
            strWRK = strWRK & "," & """" & "#080" & """"
            'tb2_H**
            strWRK = strWRK & "," & """" & "#111" & """"
            strWRK = strWRK & "," & """" & "#118" & """"
            strWRK = strWRK & "," & """" & "#119" & """"
            strWRK = strWRK & "," & """" & "#120" & """"
            'tb1_H**
            strWRK = strWRK & "," & """" & "#081" & """"
            strWRK = strWRK & "," & """" & "#088" & """"
            strWRK = strWRK & "," & """" & "#089" & """"
            strWRK = strWRK & "," & """" & "#090" & """"
            strWRK = strWRK & "," & """" & "#091" & """"
            'tb2_H**
            strWRK = strWRK & "," & """" & "#098" & """"
            strWRK = strWRK & "," & """" & "#099" & """"
            strWRK = strWRK & "," & """" & "#100" & """"
            strWRK = strWRK & "," & """" & "#101" & """"
            strWRK = strWRK & "," & """" & "#108" & """"
            strWRK = strWRK & "," & """" & "#109" & """"
            strWRK = strWRK & "," & """" & "#110" & """"
            'tb1_H**A
            strWRK = strWRK & "," & """" & "#070A" & """"
            strWRK = strWRK & "," & """" & "#071A" & """"
            strWRK = strWRK & "," & """" & "#078A" & """"
            strWRK = strWRK & "," & """" & "#079A" & """"
            strWRK = strWRK & "," & """" & "#080A" & """"
            'tb2_H**A
            strWRK = strWRK & "," & """" & "#111A" & """"
            strWRK = strWRK & "," & """" & "#118A" & """"
            strWRK = strWRK & "," & """" & "#119A" & """"
            strWRK = strWRK & "," & """" & "#120A" & """"
            'tb1_H**A
            strWRK = strWRK & "," & """" & "#081A" & """"
            strWRK = strWRK & "," & """" & "#088A" & """"
            strWRK = strWRK & "," & """" & "#089A" & """"
            strWRK = strWRK & "," & """" & "#090A" & """"
            strWRK = strWRK & "," & """" & "#091A" & """"
            'tb2_H**A
            strWRK = strWRK & "," & """" & "#098A" & """"
            strWRK = strWRK & "," & """" & "#099A" & """"
            strWRK = strWRK & "," & """" & "#100A" & """"
            strWRK = strWRK & "," & """" & "#101A" & """"
            strWRK = strWRK & "," & """" & "#108A" & """"
            strWRK = strWRK & "," & """" & "#109A" & """"
            strWRK = strWRK & "," & """" & "#110A" & """"
            'tb1_H**B
            strWRK = strWRK & "," & """" & "#070B" & """"
            strWRK = strWRK & "," & """" & "#071B" & """"
            strWRK = strWRK & "," & """" & "#078B" & """"
            strWRK = strWRK & "," & """" & "#079B" & """"
            strWRK = strWRK & "," & """" & "#080B" & """"
            'tb2_H**b
            strWRK = strWRK & "," & """" & "#111B" & """"
            strWRK = strWRK & "," & """" & "#118B" & """"
            strWRK = strWRK & "," & """" & "#119B" & """"
            strWRK = strWRK & "," & """" & "#120B" & """"
            'tb1_H**B
            strWRK = strWRK & "," & """" & "#081B" & """"
            strWRK = strWRK & "," & """" & "#088B" & """"
            strWRK = strWRK & "," & """" & "#089B" & """"
            strWRK = strWRK & "," & """" & "#090B" & """"
            strWRK = strWRK & "," & """" & "#091B" & """"
            'tb2_H**B
            strWRK = strWRK & "," & """" & "#098B" & """"
            strWRK = strWRK & "," & """" & "#099B" & """"
            strWRK = strWRK & "," & """" & "#100B" & """"
            strWRK = strWRK & "," & """" & "#101B" & """"
            strWRK = strWRK & "," & """" & "#108B" & """"
            strWRK = strWRK & "," & """" & "#109B" & """"
            strWRK = strWRK & "," & """" & "#110B" & """"
            'tb1_H**C
            strWRK = strWRK & "," & """" & "#070C" & """"
            strWRK = strWRK & "," & """" & "#071C" & """"
            strWRK = strWRK & "," & """" & "#078C" & """"
            strWRK = strWRK & "," & """" & "#079C" & """"
            strWRK = strWRK & "," & """" & "#080C" & """"
            'tb2_H**C
            strWRK = strWRK & "," & """" & "#111C" & """"
            strWRK = strWRK & "," & """" & "#118C" & """"
            strWRK = strWRK & "," & """" & "#119C" & """"
            strWRK = strWRK & "," & """" & "#120C" & """"
            'tb1_H**C
            strWRK = strWRK & "," & """" & "#081C" & """"
            strWRK = strWRK & "," & """" & "#088C" & """"
            strWRK = strWRK & "," & """" & "#089C" & """"
            strWRK = strWRK & "," & """" & "#090C" & """"
            strWRK = strWRK & "," & """" & "#091C" & """"
            'tb2_H**C
            strWRK = strWRK & "," & """" & "#098C" & """"
            strWRK = strWRK & "," & """" & "#099C" & """"
            strWRK = strWRK & "," & """" & "#100C" & """"
            strWRK = strWRK & "," & """" & "#101C" & """"
            strWRK = strWRK & "," & """" & "#108C" & """"
            strWRK = strWRK & "," & """" & "#109C" & """"
            strWRK = strWRK & "," & """" & "#110C" & """"

            ' The header is written before the query runs. If the query fails or returns nothing,
            ' a header-only file remains until Finally deletes it.
            sw.WriteLine(strWRK)

            ' Reset here so a count left by an earlier call cannot affect the keep-or-delete
            ' decision in Finally.
            OUTCNT = 0
            rs = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped and OUTCNT stays 0, so Finally deletes the
            ' header-only file.
            If rs.HasRows Then
                While rs.Read()
                    '年度,都道府県,市町村,市町村名
                    Dim w_nemmatsu As Date = CDate(rs("tb1_年度"))
                    strWRK = ""
                    strWRK = strWRK & """" & GetWareki2(rs("tb1_年度"), "ggJJ年度") & """"  '和暦 元号上2桁と年度を文字列で返します.
                    ' Val followed by a format string pads codes with zeros: prefecture 5 becomes
                    ' 05 and insurer 7 becomes 007. A longer value such as 1234 keeps all of its
                    ' digits.
                    strWRK = strWRK & "," & Val(rs("tb1_都道府県番号")).ToString("00")
                    strWRK = strWRK & "," & Val(rs("tb1_保険者番号")).ToString("000")
                    ' The name column is looked up through Refer in 保険者マスタ, using this row's raw
                    ' TCD and HCD values, and then wrapped in quotes.
                    strWRK = strWRK & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & rs("tb1_都道府県番号") & " AND " & "HCD" & "=" & rs("tb1_保険者番号")) & """"
                    'tb1_H**
                    strWRK = strWRK & "," & If(Not IsDBNull(rs("tb1_H01001")) AndAlso rs("tb1_H01001").Length > 0, """" & Replace(CStr(rs("tb1_H01001")), """", """""") & """", "")
                    ' Written as returned, with no rounding, unlike the Int fields next to it.
                    strWRK = strWRK & "," & rs("tb1_H07101")
                    ' Int drops the fraction toward negative infinity: 12.7 becomes 12 and -2.5
                    ' becomes -3.
                    strWRK = strWRK & "," & Int(rs("tb1_H07801"))
                    strWRK = strWRK & "," & Int(rs("tb1_H07901"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08001"))
                    'tb2_H**
                    strWRK = strWRK & "," & rs("tb2_H11101")
                    strWRK = strWRK & "," & Int(rs("tb2_H11801"))
                    strWRK = strWRK & "," & Int(rs("tb2_H11901"))
                    strWRK = strWRK & "," & Int(rs("tb2_H12001"))
                    'tb1_H**
                    strWRK = strWRK & "," & rs("tb1_H08101")
                    strWRK = strWRK & "," & Int(rs("tb1_H08801"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08901"))
                    strWRK = strWRK & "," & Int(rs("tb1_H09001"))
                    'tb2_H**
                    strWRK = strWRK & "," & rs("tb2_H09101")
                    strWRK = strWRK & "," & rs("tb2_H09801")
                    strWRK = strWRK & "," & rs("tb2_H09901")
                    strWRK = strWRK & "," & rs("tb2_H10001")
                    strWRK = strWRK & "," & rs("tb2_H10101")
                    strWRK = strWRK & "," & rs("tb2_H10801")
                    strWRK = strWRK & "," & rs("tb2_H10901")
                    strWRK = strWRK & "," & rs("tb2_H11001")
                    'tb1_H**A
                    strWRK = strWRK & "," & If(Not IsDBNull(rs("tb1_H01002")) AndAlso rs("tb1_H01002").Length > 0, """" & Replace(CStr(rs("tb1_H01002")), """", """""") & """", "")
                    strWRK = strWRK & "," & rs("tb1_H07102")
                    strWRK = strWRK & "," & Int(rs("tb1_H07802"))
                    strWRK = strWRK & "," & Int(rs("tb1_H07902"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08002"))
                    'tb2_H**A
                    strWRK = strWRK & "," & rs("tb2_H11102")
                    strWRK = strWRK & "," & Int(rs("tb2_H11802"))
                    strWRK = strWRK & "," & Int(rs("tb2_H11902"))
                    strWRK = strWRK & "," & Int(rs("tb2_H12002"))
                    'tb1_H**A
                    strWRK = strWRK & "," & rs("tb1_H08102")
                    strWRK = strWRK & "," & Int(rs("tb1_H08802"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08902"))
                    strWRK = strWRK & "," & Int(rs("tb1_H09002"))
                    'tb2_H**A
                    strWRK = strWRK & "," & rs("tb2_H09102")
                    strWRK = strWRK & "," & rs("tb2_H09802")
                    strWRK = strWRK & "," & rs("tb2_H09902")
                    strWRK = strWRK & "," & rs("tb2_H10002")
                    strWRK = strWRK & "," & rs("tb2_H10102")
                    strWRK = strWRK & "," & rs("tb2_H10802")
                    strWRK = strWRK & "," & rs("tb2_H10902")
                    strWRK = strWRK & "," & rs("tb2_H11002")
                    'tb1_H**B
                    strWRK = strWRK & "," & If(Not IsDBNull(rs("tb1_H01003")) AndAlso rs("tb1_H01003").Length > 0, """" & Replace(CStr(rs("tb1_H01003")), """", """""") & """", "")
                    strWRK = strWRK & "," & rs("tb1_H07103")
                    strWRK = strWRK & "," & Int(rs("tb1_H07803"))
                    strWRK = strWRK & "," & Int(rs("tb1_H07903"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08003"))
                    'tb2_H**B
                    strWRK = strWRK & "," & rs("tb2_H11103")
                    strWRK = strWRK & "," & Int(rs("tb2_H11803"))
                    strWRK = strWRK & "," & Int(rs("tb2_H11903"))
                    strWRK = strWRK & "," & Int(rs("tb2_H12003"))
                    'tb1_H**B
                    strWRK = strWRK & "," & rs("tb1_H08103")
                    strWRK = strWRK & "," & Int(rs("tb1_H08803"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08903"))
                    strWRK = strWRK & "," & Int(rs("tb1_H09003"))
                    'tb2_H**B
                    strWRK = strWRK & "," & rs("tb2_H09103")
                    strWRK = strWRK & "," & rs("tb2_H09803")
                    strWRK = strWRK & "," & rs("tb2_H09903")
                    strWRK = strWRK & "," & rs("tb2_H10003")
                    strWRK = strWRK & "," & rs("tb2_H10103")
                    strWRK = strWRK & "," & rs("tb2_H10803")
                    strWRK = strWRK & "," & rs("tb2_H10903")
                    strWRK = strWRK & "," & rs("tb2_H11003")
                    'tb1_H**C
                    strWRK = strWRK & "," & If(Not IsDBNull(rs("tb1_H01004")) AndAlso rs("tb1_H01004").Length > 0, """" & Replace(CStr(rs("tb1_H01004")), """", """""") & """", "")
                    strWRK = strWRK & "," & rs("tb1_H07104")
                    strWRK = strWRK & "," & Int(rs("tb1_H07804"))
                    strWRK = strWRK & "," & Int(rs("tb1_H07904"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08004"))
                    'tb2_H**C
                    strWRK = strWRK & "," & rs("tb2_H11104")
                    strWRK = strWRK & "," & Int(rs("tb2_H11804"))
                    strWRK = strWRK & "," & Int(rs("tb2_H11904"))
                    strWRK = strWRK & "," & Int(rs("tb2_H12004"))
                    'tb1_H**C
                    strWRK = strWRK & "," & rs("tb1_H08104")
                    strWRK = strWRK & "," & Int(rs("tb1_H08804"))
                    strWRK = strWRK & "," & Int(rs("tb1_H08904"))
                    strWRK = strWRK & "," & Int(rs("tb1_H09004"))
                    'tb2_H**C
                    strWRK = strWRK & "," & rs("tb2_H09104")
                    strWRK = strWRK & "," & rs("tb2_H09804")
                    strWRK = strWRK & "," & rs("tb2_H09904")
                    strWRK = strWRK & "," & rs("tb2_H10004")
                    strWRK = strWRK & "," & rs("tb2_H10104")
                    strWRK = strWRK & "," & rs("tb2_H10804")
                    strWRK = strWRK & "," & rs("tb2_H10904")
                    strWRK = strWRK & "," & rs("tb2_H11004")

                    ' Only data lines pass through CNM_CUT before writing; the header line is
                    ' written as built. OUTCNT is raised only after a line has been written.
                    sw.WriteLine(CNM_CUT(strWRK))
                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' The normal path closes the writer and clears blnOPEN, so Finally does not close it a
            ' second time.
            sw.Close()
            blnOPEN = False

            ' Exit Try leaves the block but still runs Finally, which keeps or deletes the file
            ' according to OUTCNT.
            Exit Try
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partial file and add nothing to CHKCNT.
            OUTCNT = 0
            ' Rethrown with the method name prefixed to the message and the original exception
            ' kept as the inner exception. Callers therefore see the failure as an exception, not
            ' as a return value.
            Throw New Exception("基24F3続CSV出力 " & ex.Message, ex)
        Finally
            'クローズ処理()
            If blnOPEN = True Then
                ' Reached only when an exception left the writer open. Closing it before the
                ' delete below releases the file so it can be removed.
                sw.Close()
            End If

            'OUTCNT = 0の場合、ファイルを削除する
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                ' This also runs when an exception is propagating, which sets OUTCNT to 0. A
                ' failure therefore leaves no file behind, even after some rows.
                IO.File.Delete(pPATH)
            Else
                ' Only a run that completed keeps its file and adds its rows to CHKCNT.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file has been kept or deleted. It is Nothing
            ' if the failure happened before the query ran.
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try

        ' Every run that reaches this line returns True, including one whose file was deleted for
        ' having no rows. An empty result shows only as OUTCNT being 0, and a failure only as the
        ' exception thrown above.
        Return True
    End Function

End Class
