' Exports joined rows of the two yearly tables 様式21HF3N and 様式21HF32N to a Shift_JIS CSV file for
' one prefecture, covering either one insurer or every insurer whose SEL flag in 保険者マスタ is 1. The
' method builds the SELECT, opens the output file, writes a fixed 72-column header, then reads the
' result row by row and turns each row into one CSV line. It relies on class-level state: DBC runs
' the query, OUTCNT counts the rows this call writes, and CHKCNT adds up those counts across
' calls. A file left with no data rows, or one that was still being written when an exception
' arose, is deleted in the Finally block.
Imports System.IO
Imports System.Text

Partial Public Class CSVCLASS

    ''' <summary>
    ''' g選択 picks the insurer filter: 0 means only pﾎｹﾝｼｬﾊﾞﾝｼｬﾊﾞﾝｺﾞｳ, 1 means every insurer flagged
    ''' in 保険者マスタ. pPATH is the output file, which is overwritten. The method returns True when it
    ''' finishes and rethrows, wrapped, on any failure inside the Try.
    ''' </summary>
    Public Function 基21F3続CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim SQLSTR As String
        Dim wkSTR As String
        ' True only while destFile is open and has not yet been closed normally. The Finally block
        ' reads it both to close the writer and to tell a failed run from a finished one.
        Dim FILEFLG As Boolean

        ' Starts as Nothing so the Finally block can tell whether the query was ever run before it
        ' disposes the reader.
        Dim RS11 As System.Data.Odbc.OdbcDataReader = Nothing

        Dim 年度 As Date

        SQLSTR = ""
        SQLSTR = "select "
        ' The select list holds the three key columns, then four groups of 17 columns whose codes
        ' end in 01, 02, 03 and 04. Each group takes nine columns from tb1 and eight from tb2. The
        ' aliases are the names the read loop uses.
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H01001 As tb1_H01001"
        SQLSTR = SQLSTR & ",tb1.H07101 As tb1_H07101"
        SQLSTR = SQLSTR & ",tb1.H07801 As tb1_H07801"
        SQLSTR = SQLSTR & ",tb1.H07901 As tb1_H07901"
        SQLSTR = SQLSTR & ",tb1.H08001 As tb1_H08001"
        SQLSTR = SQLSTR & ",tb1.H08101 As tb1_H08101"
        SQLSTR = SQLSTR & ",tb1.H08801 As tb1_H08801"
        SQLSTR = SQLSTR & ",tb1.H08901 As tb1_H08901"
        SQLSTR = SQLSTR & ",tb1.H09001 As tb1_H09001"
        SQLSTR = SQLSTR & ",tb2.H09101 As tb2_H09101"
        SQLSTR = SQLSTR & ",tb2.H09801 As tb2_H09801"
        SQLSTR = SQLSTR & ",tb2.H09901 As tb2_H09901"
        SQLSTR = SQLSTR & ",tb2.H10001 As tb2_H10001"
        SQLSTR = SQLSTR & ",tb2.H10101 As tb2_H10101"
        SQLSTR = SQLSTR & ",tb2.H10801 As tb2_H10801"
        SQLSTR = SQLSTR & ",tb2.H10901 As tb2_H10901"
        SQLSTR = SQLSTR & ",tb2.H11001 As tb2_H11001"
        SQLSTR = SQLSTR & ",tb1.H01002 As tb1_H01002"
        SQLSTR = SQLSTR & ",tb1.H07102 As tb1_H07102"
        SQLSTR = SQLSTR & ",tb1.H07802 As tb1_H07802"
        SQLSTR = SQLSTR & ",tb1.H07902 As tb1_H07902"
        SQLSTR = SQLSTR & ",tb1.H08002 As tb1_H08002"
        SQLSTR = SQLSTR & ",tb1.H08102 As tb1_H08102"
        SQLSTR = SQLSTR & ",tb1.H08802 As tb1_H08802"
        SQLSTR = SQLSTR & ",tb1.H08902 As tb1_H08902"
        SQLSTR = SQLSTR & ",tb1.H09002 As tb1_H09002"
        SQLSTR = SQLSTR & ",tb2.H09102 As tb2_H09102"
        SQLSTR = SQLSTR & ",tb2.H09802 As tb2_H09802"
        SQLSTR = SQLSTR & ",tb2.H09902 As tb2_H09902"
        SQLSTR = SQLSTR & ",tb2.H10002 As tb2_H10002"
        SQLSTR = SQLSTR & ",tb2.H10102 As tb2_H10102"
        SQLSTR = SQLSTR & ",tb2.H10802 As tb2_H10802"
        SQLSTR = SQLSTR & ",tb2.H10902 As tb2_H10902"
        SQLSTR = SQLSTR & ",tb2.H11002 As tb2_H11002"
        SQLSTR = SQLSTR & ",tb1.H01003 As tb1_H01003"
        SQLSTR = SQLSTR & ",tb1.H07103 As tb1_H07103"
        SQLSTR = SQLSTR & ",tb1.H07803 As tb1_H07803"
        SQLSTR = SQLSTR & ",tb1.H07903 As tb1_H07903"
        SQLSTR = SQLSTR & ",tb1.H08003 As tb1_H08003"
        SQLSTR = SQLSTR & ",tb1.H08103 As tb1_H08103"
        SQLSTR = SQLSTR & ",tb1.H08803 As tb1_H08803"
        SQLSTR = SQLSTR & ",tb1.H08903 As tb1_H08903"
        SQLSTR = SQLSTR & ",tb1.H09003 As tb1_H09003"
        SQLSTR = SQLSTR & ",tb2.H09103 As tb2_H09103"
        SQLSTR = SQLSTR & ",tb2.H09803 As tb2_H09803"
        SQLSTR = SQLSTR & ",tb2.H09903 As tb2_H09903"
        SQLSTR = SQLSTR & ",tb2.H10003 As tb2_H10003"
        SQLSTR = SQLSTR & ",tb2.H10103 As tb2_H10103"
        SQLSTR = SQLSTR & ",tb2.H10803 As tb2_H10803"
        SQLSTR = SQLSTR & ",tb2.H10903 As tb2_H10903"
        SQLSTR = SQLSTR & ",tb2.H11003 As tb2_H11003"
        SQLSTR = SQLSTR & ",tb1.H01004 As tb1_H01004"
        SQLSTR = SQLSTR & ",tb1.H07104 As tb1_H07104"
        SQLSTR = SQLSTR & ",tb1.H07804 As tb1_H07804"
        SQLSTR = SQLSTR & ",tb1.H07904 As tb1_H07904"
        SQLSTR = SQLSTR & ",tb1.H08004 As tb1_H08004"
        SQLSTR = SQLSTR & ",tb1.H08104 As tb1_H08104"
        SQLSTR = SQLSTR & ",tb1.H08804 As tb1_H08804"
        SQLSTR = SQLSTR & ",tb1.H08904 As tb1_H08904"
        SQLSTR = SQLSTR & ",tb1.H09004 As tb1_H09004"
        SQLSTR = SQLSTR & ",tb2.H09104 As tb2_H09104"
        SQLSTR = SQLSTR & ",tb2.H09804 As tb2_H09804"
        SQLSTR = SQLSTR & ",tb2.H09904 As tb2_H09904"
        SQLSTR = SQLSTR & ",tb2.H10004 As tb2_H10004"
        SQLSTR = SQLSTR & ",tb2.H10104 As tb2_H10104"
        SQLSTR = SQLSTR & ",tb2.H10804 As tb2_H10804"
        SQLSTR = SQLSTR & ",tb2.H10904 As tb2_H10904"
        SQLSTR = SQLSTR & ",tb2.H11004 As tb2_H11004"
        ' This is an inner join on all three keys, so a key that exists in only one of the two
        ' tables produces no output row.
        SQLSTR = SQLSTR & " from 様式21HF3N As tb1 "
        SQLSTR = SQLSTR & " inner join 様式21HF32N As tb2"
        SQLSTR = SQLSTR &        " On tb1.年度 =  tb2.年度"
        SQLSTR = SQLSTR &        " And tb1.都道府県番号 =  tb2.都道府県番号"
        SQLSTR = SQLSTR &        " And tb1.保険者番号 =  tb2.保険者番号"

        ' The year is compared as a quoted string literal, with any single quote in the parameter
        ' doubled so it stays inside the literal.
        SQLSTR = SQLSTR & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the parameter into a number before it goes into the SQL. For example, "13"
        ' becomes 13, and text with no leading digits becomes 0, which matches no prefecture
        ' number of 0 unless one exists.
        SQLSTR = SQLSTR & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL as a literal, so the database tests the branch itself. With
        ' 0, only the given insurer matches. With 1, only insurers whose master row has SEL=1
        ' match. Any other value matches nothing, so the file keeps only its header and is then
        ' deleted.
        SQLSTR = SQLSTR & "   and   ((" & g選択 & "=0"
        SQLSTR = SQLSTR & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号"
        SQLSTR = SQLSTR & "   and   HCD=tb1.保険者番号)=1)) "
        ' Rows come out sorted by year, prefecture and insurer, and the CSV keeps that order.
        SQLSTR = SQLSTR & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        FILEFLG = False

        'エラーの時の戻り地を定義（エラーの時＝関数内で「return」以外で関数を抜ける時）
        基21F3続CSV出力 = False

        ' Code page 932 is the Windows Japanese (Shift_JIS) encoding. It is used for both the
        ' header and the data.
        Dim objEncode As Encoding = Encoding.GetEncoding(932)
        ' False means any existing file at pPATH is replaced rather than appended to. The file is
        ' opened before the Try, so a failure here reaches the caller without the wrapped message
        ' and without the cleanup in Finally.
        Dim destFile As New System.IO.StreamWriter(pPATH, False, objEncode)
        FILEFLG = True

        Try

            ' The header has four key columns followed by four groups of 17 labels: plain, A, B
            ' and C. That gives 4 + 68 = 72 fields, matching the fields built for each data row
            ' below.
            wkSTR = ""
            wkSTR = wkSTR & """" & "年度" & """"
            wkSTR = wkSTR & "," & """" & "都道府県番号" & """"
            wkSTR = wkSTR & "," & """" & "市町村番号" & """"
            wkSTR = wkSTR & "," & """" & "市町村名" & """"

            ' Labels line up by position with the 01 group of the query. The plain labels pair
            ' with the columns ending 01, suffix A with 02, suffix B with 03 and suffix C with 04.
            wkSTR = wkSTR & "," & """" & "#070" & """"
            wkSTR = wkSTR & "," & """" & "#071" & """"
            wkSTR = wkSTR & "," & """" & "#078" & """"
            wkSTR = wkSTR & "," & """" & "#079" & """"
            wkSTR = wkSTR & "," & """" & "#080" & """"
            wkSTR = wkSTR & "," & """" & "#081" & """"
            wkSTR = wkSTR & "," & """" & "#088" & """"
            wkSTR = wkSTR & "," & """" & "#089" & """"
            wkSTR = wkSTR & "," & """" & "#090" & """"
            wkSTR = wkSTR & "," & """" & "#091" & """"
            wkSTR = wkSTR & "," & """" & "#098" & """"
            wkSTR = wkSTR & "," & """" & "#099" & """"
            wkSTR = wkSTR & "," & """" & "#100" & """"
            wkSTR = wkSTR & "," & """" & "#101" & """"
            wkSTR = wkSTR & "," & """" & "#108" & """"
            wkSTR = wkSTR & "," & """" & "#109" & """"
            wkSTR = wkSTR & "," & """" & "#110" & """"

            wkSTR = wkSTR & "," & """" & "#070A" & """"
            wkSTR = wkSTR & "," & """" & "#071A" & """"
            wkSTR = wkSTR & "," & """" & "#078A" & """"
            wkSTR = wkSTR & "," & """" & "#079A" & """"
            wkSTR = wkSTR & "," & """" & "#080A" & """"
            wkSTR = wkSTR & "," & """" & "#081A" & """"
            wkSTR = wkSTR & "," & """" & "#088A" & """"
            wkSTR = wkSTR & "," & """" & "#089A" & """"
            wkSTR = wkSTR & "," & """" & "#090A" & """"
            wkSTR = wkSTR & "," & """" & "#091A" & """"
            wkSTR = wkSTR & "," & """" & "#098A" & """"
            wkSTR = wkSTR & "," & """" & "#099A" & """"
            wkSTR = wkSTR & "," & """" & "#100A" & """"
            wkSTR = wkSTR & "," & """" & "#101A" & """"
            wkSTR = wkSTR & "," & """" & "#108A" & """"
            wkSTR = wkSTR & "," & """" & "#109A" & """"
            wkSTR = wkSTR & "," & """" & "#110A" & """"

            wkSTR = wkSTR & "," & """" & "#070B" & """"
            wkSTR = wkSTR & "," & """" & "#071B" & """"
            wkSTR = wkSTR & "," & """" & "#078B" & """"
            wkSTR = wkSTR & "," & """" & "#079B" & """"
            wkSTR = wkSTR & "," & """" & "#080B" & """"
            wkSTR = wkSTR & "," & """" & "#081B" & """"
            wkSTR = wkSTR & "," & """" & "#088B" & """"
            wkSTR = wkSTR & "," & """" & "#089B" & """"
            wkSTR = wkSTR & "," & """" & "#090B" & """"
            wkSTR = wkSTR & "," & """" & "#091B" & """"
            wkSTR = wkSTR & "," & """" & "#098B" & """"
            wkSTR = wkSTR & "," & """" & "#099B" & """"
            wkSTR = wkSTR & "," & """" & "#100B" & """"
            wkSTR = wkSTR & "," & """" & "#101B" & """"
            wkSTR = wkSTR & "," & """" & "#108B" & """"
            wkSTR = wkSTR & "," & """" & "#109B" & """"
            wkSTR = wkSTR & "," & """" & "#110B" & """"


            wkSTR = wkSTR & "," & """" & "#070C" & """"
            wkSTR = wkSTR & "," & """" & "#071C" & """"
            wkSTR = wkSTR & "," & """" & "#078C" & """"
            wkSTR = wkSTR & "," & """" & "#079C" & """"
            wkSTR = wkSTR & "," & """" & "#080C" & """"
            wkSTR = wkSTR & "," & """" & "#081C" & """"
            wkSTR = wkSTR & "," & """" & "#088C" & """"
            wkSTR = wkSTR & "," & """" & "#089C" & """"
            wkSTR = wkSTR & "," & """" & "#090C" & """"
            wkSTR = wkSTR & "," & """" & "#091C" & """"
            wkSTR = wkSTR & "," & """" & "#098C" & """"
            wkSTR = wkSTR & "," & """" & "#099C" & """"
            wkSTR = wkSTR & "," & """" & "#100C" & """"
            wkSTR = wkSTR & "," & """" & "#101C" & """"
            wkSTR = wkSTR & "," & """" & "#108C" & """"
            wkSTR = wkSTR & "," & """" & "#109C" & """"
            wkSTR = wkSTR & "," & """" & "#110C" & """"

            destFile.WriteLine(wkSTR)

            ' The shared counter is reset before the query runs, so the check in Finally reflects
            ' only the rows written by this call.
            OUTCNT = 0

            ' SELECT クエリの実行
            RS11 = DBC.ExecuteSql2(SQLSTR)

            ' When the query returns no rows, the loop is skipped and OUTCNT stays 0, so Finally
            ' deletes the header-only file.
            If RS11.HasRows Then
                ' SELECT クエリの終端に達するまで、Read メソッドを使用してレコードを処理します。
                Do While RS11.Read()
                    年度 = RS11("tb1_年度")
                    wkSTR = ""

                    ' Only the year stored as 2019/01/01 is moved forward five months, to
                    ' 2019/06/01, before GetWareki2 formats it with the "ggJJ年度" pattern. Every
                    ' other year is formatted as stored.
                    If RS11("tb1_年度") = "2019/01/01" Then
                        wkSTR = wkSTR & """" & GetWareki2(DateAdd("M", 5, RS11("tb1_年度")), "ggJJ年度") & """"
                    Else
                        wkSTR = wkSTR & """" & GetWareki2(RS11("tb1_年度"), "ggJJ年度") & """"
                    End If
                    ' Prefecture and insurer numbers are zero-padded to fixed widths. For example,
                    ' prefecture 1 becomes "01" and insurer 5 becomes "005".
                    wkSTR = wkSTR & "," & Val(RS11("tb1_都道府県番号")).ToString("00")
                    wkSTR = wkSTR & "," & Val(RS11("tb1_保険者番号")).ToString("000")
                    ' The name column is whatever Refer returns for HNM from 保険者マスタ when given the
                    ' row's TCD/HCD condition, written between double quotes.
                    wkSTR = wkSTR & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & RS11("tb1_都道府県番号") & " AND " & "HCD" & "=" & RS11("tb1_保険者番号")) & """"

                    ' The text column is written as a quoted CSV field with embedded double quotes
                    ' doubled, so a"b becomes "a""b". A DBNull or zero-length value becomes an
                    ' empty field with no quotes.
                    wkSTR = wkSTR & "," & If(Not IsDBNull(RS11("tb1_H01001")) AndAlso RS11("tb1_H01001").Length > 0, """" & Replace(CStr(RS11("tb1_H01001")), """", """""") & """", "")
                    wkSTR = wkSTR & "," & RS11("tb1_H07101")
                    ' Int drops the fractional part toward negative infinity, so 3.7 becomes 3 and
                    ' -3.7 becomes -4. Columns that are not wrapped in Int are written as they are
                    ' returned.
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07801"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07901"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08001"))
                    wkSTR = wkSTR & "," & RS11("tb1_H08101")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08801"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08901"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H09001"))
                    wkSTR = wkSTR & "," & RS11("tb2_H09101")
                    wkSTR = wkSTR & "," & RS11("tb2_H09801")
                    wkSTR = wkSTR & "," & RS11("tb2_H09901")
                    wkSTR = wkSTR & "," & RS11("tb2_H10001")
                    wkSTR = wkSTR & "," & RS11("tb2_H10101")
                    wkSTR = wkSTR & "," & RS11("tb2_H10801")
                    wkSTR = wkSTR & "," & RS11("tb2_H10901")
                    wkSTR = wkSTR & "," & RS11("tb2_H11001")

                    ' The 02 group repeats the same 17-field pattern as the 01 group. It matches
                    ' the A header labels.
                    wkSTR = wkSTR & "," & If(Not IsDBNull(RS11("tb1_H01002")) AndAlso RS11("tb1_H01002").Length > 0, """" & Replace(CStr(RS11("tb1_H01002")), """", """""") & """", "")
                    wkSTR = wkSTR & "," & RS11("tb1_H07102")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07802"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07902"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08002"))
                    wkSTR = wkSTR & "," & RS11("tb1_H08102")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08802"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08902"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H09002"))
                    wkSTR = wkSTR & "," & RS11("tb2_H09102")
                    wkSTR = wkSTR & "," & RS11("tb2_H09802")
                    wkSTR = wkSTR & "," & RS11("tb2_H09902")
                    wkSTR = wkSTR & "," & RS11("tb2_H10002")
                    wkSTR = wkSTR & "," & RS11("tb2_H10102")
                    wkSTR = wkSTR & "," & RS11("tb2_H10802")
                    wkSTR = wkSTR & "," & RS11("tb2_H10902")
                    wkSTR = wkSTR & "," & RS11("tb2_H11002")

                    ' The 03 group uses the same 17-field pattern. It matches the B header labels.
                    wkSTR = wkSTR & "," & If(Not IsDBNull(RS11("tb1_H01003")) AndAlso RS11("tb1_H01003").Length > 0, """" & Replace(CStr(RS11("tb1_H01003")), """", """""") & """", "")
                    wkSTR = wkSTR & "," & RS11("tb1_H07103")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07803"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07903"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08003"))
                    wkSTR = wkSTR & "," & RS11("tb1_H08103")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08803"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08903"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H09003"))
                    wkSTR = wkSTR & "," & RS11("tb2_H09103")
                    wkSTR = wkSTR & "," & RS11("tb2_H09803")
                    wkSTR = wkSTR & "," & RS11("tb2_H09903")
                    wkSTR = wkSTR & "," & RS11("tb2_H10003")
                    wkSTR = wkSTR & "," & RS11("tb2_H10103")
                    wkSTR = wkSTR & "," & RS11("tb2_H10803")
                    wkSTR = wkSTR & "," & RS11("tb2_H10903")
                    wkSTR = wkSTR & "," & RS11("tb2_H11003")

                    ' The 04 group uses the same 17-field pattern. It matches the C header labels.
                    wkSTR = wkSTR & "," & If(Not IsDBNull(RS11("tb1_H01004")) AndAlso RS11("tb1_H01004").Length > 0, """" & Replace(CStr(RS11("tb1_H01004")), """", """""") & """", "")
                    wkSTR = wkSTR & "," & RS11("tb1_H07104")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07804"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H07904"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08004"))
                    wkSTR = wkSTR & "," & RS11("tb1_H08104")
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08804"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H08904"))
                    wkSTR = wkSTR & "," & Int(RS11("tb1_H09004"))
                    wkSTR = wkSTR & "," & RS11("tb2_H09104")
                    wkSTR = wkSTR & "," & RS11("tb2_H09804")
                    wkSTR = wkSTR & "," & RS11("tb2_H09904")
                    wkSTR = wkSTR & "," & RS11("tb2_H10004")
                    wkSTR = wkSTR & "," & RS11("tb2_H10104")
                    wkSTR = wkSTR & "," & RS11("tb2_H10804")
                    wkSTR = wkSTR & "," & RS11("tb2_H10904")
                    wkSTR = wkSTR & "," & RS11("tb2_H11004")

                    ' Each data row passes through CNM_CUT before it is written. The header line
                    ' was written exactly as built.
                    destFile.WriteLine(CNM_CUT(wkSTR))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' After a normal close, FILEFLG is cleared. This stops Finally from closing the writer
            ' a second time and marks the file as complete, so it is kept.
            destFile.Close()

            FILEFLG = False

        Catch ex As Exception
            ' The method name is put in front of the message, and the original exception is kept
            ' as the inner exception. Finally still runs before this reaches the caller.
            Throw New Exception("基21F3続CSV出力 " & ex.Message, ex)
        Finally
            ' The writer is still open here only if an exception interrupted the Try. Closing it
            ' first lets the File.Delete below remove the partial file.
            If (FILEFLG) Then
                destFile.Close()
            End If
            ' A file holding only the header, or one left incomplete by an exception, is deleted.
            ' Otherwise the rows are added to CHKCNT, which accumulates across calls.
            If ((OUTCNT = 0 Or FILEFLG) And File.Exists(pPATH)) Then
                File.Delete(pPATH)
            ElseIf Not FILEFLG Then
                ' This is reached only when the file was finished and had at least one data row.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed whether the export succeeded or failed. It stays Nothing if
            ' the Try failed before ExecuteSql2 ran.
            If RS11 IsNot Nothing Then
                RS11.Dispose()
            End If
        End Try

        ' The method reaches this point only when no exception was thrown, because the Catch
        ' always rethrows.
        Return True
    End Function

End Class
