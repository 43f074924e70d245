' Exports one table's rows for a given year and prefecture to a Shift_JIS CSV file, either for a
' single insurer or for every insurer of that prefecture flagged in 保険者マスタ. The method builds a
' SELECT with the filter values inlined into the SQL text and writes a fixed 60-column quoted
' header. It then streams each reader row into a CSV line whose field order mirrors that header.
' Two class-level counters are shared with the rest of CSVCLASS: OUTCNT is reset and counted
' within each call, while CHKCNT accumulates the row totals across calls. A file that ends up with
' no data rows is deleted.
Imports System.IO
Imports System.Text
Imports System.Data.Odbc

Partial Public Class CSVCLASS

    ''' <summary>
    ''' Returns True after a normal run, even when no rows matched, because any exception is
    ''' rethrown instead of returning False. g選択 picks the filter: 0 selects only the insurer
    ''' pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 selects all insurers of the prefecture whose master row has SEL = 1. Any
    ''' other value makes both OR branches false and matches no rows.
    ''' </summary>
    Public Function 基25F1続CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim wkSql As String = ""
        Dim strBuf As String = ""

        ' The 56 data columns come in four blocks of twelve, with item codes ending 01 to 04, plus
        ' eight single items. The aliases are read back by name in the row loop, so a column added
        ' here also needs a header label and a row field in the same position.
        wkSql = "select "
        wkSql = wkSql & " tb1.年度 As tb1_年度"
        wkSql = wkSql & ",tb1.都道府県番号 As tb1_都道府県番号"
        wkSql = wkSql & ",tb1.保険者番号 As tb1_保険者番号"
        wkSql = wkSql & ",tb1.A01001 As tb1_A01001"
        wkSql = wkSql & ",tb1.A03101 As tb1_A03101"
        wkSql = wkSql & ",tb1.A03201 As tb1_A03201"
        wkSql = wkSql & ",tb1.A01601 As tb1_A01601"
        wkSql = wkSql & ",tb1.A03701 As tb1_A03701"
        wkSql = wkSql & ",tb1.A03801 As tb1_A03801"
        wkSql = wkSql & ",tb1.A01301 As tb1_A01301"
        wkSql = wkSql & ",tb1.A03401 As tb1_A03401"
        wkSql = wkSql & ",tb1.A03501 As tb1_A03501"
        wkSql = wkSql & ",tb1.A01901 As tb1_A01901"
        wkSql = wkSql & ",tb1.A03901 As tb1_A03901"
        wkSql = wkSql & ",tb1.A04001 As tb1_A04001"
        wkSql = wkSql & ",tb1.A01002 As tb1_A01002"
        wkSql = wkSql & ",tb1.A03102 As tb1_A03102"
        wkSql = wkSql & ",tb1.A03202 As tb1_A03202"
        wkSql = wkSql & ",tb1.A01602 As tb1_A01602"
        wkSql = wkSql & ",tb1.A03702 As tb1_A03702"
        wkSql = wkSql & ",tb1.A03802 As tb1_A03802"
        wkSql = wkSql & ",tb1.A01302 As tb1_A01302"
        wkSql = wkSql & ",tb1.A03402 As tb1_A03402"
        wkSql = wkSql & ",tb1.A03502 As tb1_A03502"
        wkSql = wkSql & ",tb1.A01902 As tb1_A01902"
        wkSql = wkSql & ",tb1.A03902 As tb1_A03902"
        wkSql = wkSql & ",tb1.A04002 As tb1_A04002"
        wkSql = wkSql & ",tb1.A01003 As tb1_A01003"
        wkSql = wkSql & ",tb1.A03103 As tb1_A03103"
        wkSql = wkSql & ",tb1.A03203 As tb1_A03203"
        wkSql = wkSql & ",tb1.A01603 As tb1_A01603"
        wkSql = wkSql & ",tb1.A03703 As tb1_A03703"
        wkSql = wkSql & ",tb1.A03803 As tb1_A03803"
        wkSql = wkSql & ",tb1.A01303 As tb1_A01303"
        wkSql = wkSql & ",tb1.A03403 As tb1_A03403"
        wkSql = wkSql & ",tb1.A03503 As tb1_A03503"
        wkSql = wkSql & ",tb1.A01903 As tb1_A01903"
        wkSql = wkSql & ",tb1.A03903 As tb1_A03903"
        wkSql = wkSql & ",tb1.A04003 As tb1_A04003"
        wkSql = wkSql & ",tb1.A01004 As tb1_A01004"
        wkSql = wkSql & ",tb1.A03104 As tb1_A03104"
        wkSql = wkSql & ",tb1.A03204 As tb1_A03204"
        wkSql = wkSql & ",tb1.A01604 As tb1_A01604"
        wkSql = wkSql & ",tb1.A03704 As tb1_A03704"
        wkSql = wkSql & ",tb1.A03804 As tb1_A03804"
        wkSql = wkSql & ",tb1.A01304 As tb1_A01304"
        wkSql = wkSql & ",tb1.A03404 As tb1_A03404"
        wkSql = wkSql & ",tb1.A03504 As tb1_A03504"
        wkSql = wkSql & ",tb1.A01904 As tb1_A01904"
        wkSql = wkSql & ",tb1.A03904 As tb1_A03904"
        wkSql = wkSql & ",tb1.A04004 As tb1_A04004"
        wkSql = wkSql & ",tb1.A041 As tb1_A041"
        wkSql = wkSql & ",tb1.A042 As tb1_A042"
        wkSql = wkSql & ",tb1.A047 As tb1_A047"
        wkSql = wkSql & ",tb1.A048 As tb1_A048"
        wkSql = wkSql & ",tb1.A044 As tb1_A044"
        wkSql = wkSql & ",tb1.A045 As tb1_A045"
        wkSql = wkSql & ",tb1.A049 As tb1_A049"
        wkSql = wkSql & ",tb1.A050 As tb1_A050"
        wkSql = wkSql & " from 様式24HF1N As tb1 "
        ' Only the year is quoted, with single quotes doubled so it stays one literal. The numeric
        ' keys go through Val, so non-numeric text becomes 0. For example, prefecture "13",
        ' insurer "005" and g選択 0 give 都道府県番号=13 and ((0=0 and 保険者番号=5) or (0=1 and ...)), and the
        ' database evaluates the g選択 test itself.
        wkSql = wkSql & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "

        ' The sort fixes the row order in the file; with g選択 = 1, rows are grouped by insurer
        ' number within each year.
        wkSql = wkSql & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基25F1続CSV出力 = False

        ' Code page 932 is Shift_JIS, so characters outside that set are replaced by the encoder's
        ' fallback rather than written as they are.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Opened before the Try with append set to False, so an existing file at pPATH is
        ' truncated. If opening fails, the exception leaves without the function-name prefix and
        ' the Finally cleanup does not run.
        Dim writer As New StreamWriter(pPATH, False, enc)
        Dim ER_FLAG As Boolean = False
        ' ER_FLAG stays True until the writer has been closed normally, which tells the Finally
        ' block whether it still has to close it; the file must be closed there before it can be
        ' deleted.
        ER_FLAG = True
        Try
            ' The header has 60 labels: four key columns, then #nnn for block 01, then #nnnA,
            ' #nnnB and #nnnC for blocks 02 to 04, then the eight single items. For example,
            ' column A03102 is labelled #031A.
            Dim ヘッド As String = ""
            ヘッド = ヘッド & """年度"""
            ヘッド = ヘッド & ",""都道府県番号"""
            ヘッド = ヘッド & ",""市町村番号"""
            ヘッド = ヘッド & ",""市町村名"""

            ヘッド = ヘッド & ",""#010"""
            ヘッド = ヘッド & ",""#031"""
            ヘッド = ヘッド & ",""#032"""
            ヘッド = ヘッド & ",""#016"""
            ヘッド = ヘッド & ",""#037"""
            ヘッド = ヘッド & ",""#038"""

            ヘッド = ヘッド & ",""#013"""
            ヘッド = ヘッド & ",""#034"""
            ヘッド = ヘッド & ",""#035"""
            ヘッド = ヘッド & ",""#019"""
            ヘッド = ヘッド & ",""#039"""
            ヘッド = ヘッド & ",""#040"""

            ヘッド = ヘッド & ",""#010A"""
            ヘッド = ヘッド & ",""#031A"""
            ヘッド = ヘッド & ",""#032A"""
            ヘッド = ヘッド & ",""#016A"""
            ヘッド = ヘッド & ",""#037A"""
            ヘッド = ヘッド & ",""#038A"""

            ヘッド = ヘッド & ",""#013A"""
            ヘッド = ヘッド & ",""#034A"""
            ヘッド = ヘッド & ",""#035A"""
            ヘッド = ヘッド & ",""#019A"""
            ヘッド = ヘッド & ",""#039A"""
            ヘッド = ヘッド & ",""#040A"""

            ヘッド = ヘッド & ",""#010B"""
            ヘッド = ヘッド & ",""#031B"""
            ヘッド = ヘッド & ",""#032B"""
            ヘッド = ヘッド & ",""#016B"""
            ヘッド = ヘッド & ",""#037B"""
            ヘッド = ヘッド & ",""#038B"""

            ヘッド = ヘッド & ",""#013B"""
            ヘッド = ヘッド & ",""#034B"""
            ヘッド = ヘッド & ",""#035B"""
            ヘッド = ヘッド & ",""#019B"""
            ヘッド = ヘッド & ",""#039B"""
            ヘッド = ヘッド & ",""#040B"""

            ヘッド = ヘッド & ",""#010C"""
            ヘッド = ヘッド & ",""#031C"""
            ヘッド = ヘッド & ",""#032C"""
            ヘッド = ヘッド & ",""#016C"""
            ヘッド = ヘッド & ",""#037C"""
            ヘッド = ヘッド & ",""#038C"""

            ヘッド = ヘッド & ",""#013C"""
            ヘッド = ヘッド & ",""#034C"""
            ヘッド = ヘッド & ",""#035C"""
            ヘッド = ヘッド & ",""#019C"""
            ヘッド = ヘッド & ",""#039C"""
            ヘッド = ヘッド & ",""#040C"""

            ヘッド = ヘッド & ",""#041"""
            ヘッド = ヘッド & ",""#042"""
            ヘッド = ヘッド & ",""#047"""
            ヘッド = ヘッド & ",""#048"""
            ヘッド = ヘッド & ",""#044"""
            ヘッド = ヘッド & ",""#045"""
            ヘッド = ヘッド & ",""#049"""
            ヘッド = ヘッド & ",""#050"""


            writer.WriteLine(ヘッド)

            ' OUTCNT counts data rows only, not the header, and the Finally block uses it to
            ' choose between deleting the file and adding to CHKCNT.
            OUTCNT = 0

            ' OdbcReader is assigned only here, so if ExecuteSql2 throws it is still Nothing and
            ' the Finally block skips Dispose.
            OdbcReader = DBC.ExecuteSql2(wkSql)
            If OdbcReader.HasRows = True Then
                While OdbcReader.Read()

                    Dim w日付 As New Date

                    w日付 = OdbcReader("tb1_年度")

                    strBuf = ""

                    ' The year is not written as the raw stored value but through GetWareki2 with
                    ' the pattern ggJJ年度, and it is quoted.
                    strBuf = strBuf & """" & GetWareki2(OdbcReader("tb1_年度"), "ggJJ年度") & """"
                    ' Val followed by a zero-padded format pads the codes: prefecture 1 becomes 01
                    ' and insurer 7 becomes 007. Wider values such as 1234 are written in full,
                    ' not cut.
                    strBuf = strBuf & "," & (Val(OdbcReader("tb1_都道府県番号"))).ToString("00")
                    strBuf = strBuf & "," & (Val(OdbcReader("tb1_保険者番号"))).ToString("000")
                    ' The municipality name is looked up for each row through Refer on 保険者マスタ,
                    ' with TCD and HCD matched to the row's keys, and is wrapped in quotes.
                    strBuf = strBuf & ",""" & Refer("保険者マスタ", "HNM", "TCD=" & OdbcReader("tb1_都道府県番号") & " AND " & "HCD" & "=" & OdbcReader("tb1_保険者番号")) & """"  '市町村名

                    ' Text fields from items 010, 016, 013 and 019 are quoted with embedded double
                    ' quotes doubled, so ab"c becomes "ab""c". A DBNull or empty value yields an
                    ' empty unquoted field, and AndAlso keeps Length from being read on DBNull.
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01001")) AndAlso OdbcReader("tb1_A01001").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01001")), """", """""") & """", "")       '#010
                    ' Numeric fields are appended unquoted and unformatted, in exactly the order
                    ' of the header labels.
                    strBuf = strBuf & "," & OdbcReader("tb1_A03101")       '#031
                    strBuf = strBuf & "," & OdbcReader("tb1_A03201")       '#032
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01601")) AndAlso OdbcReader("tb1_A01601").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01601")), """", """""") & """", "")       '#016
                    strBuf = strBuf & "," & OdbcReader("tb1_A03701")       '#037
                    strBuf = strBuf & "," & OdbcReader("tb1_A03801")       '#038
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01301")) AndAlso OdbcReader("tb1_A01301").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01301")), """", """""") & """", "")       '#013
                    strBuf = strBuf & "," & OdbcReader("tb1_A03401")       '#034
                    strBuf = strBuf & "," & OdbcReader("tb1_A03501")       '#035
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01901")) AndAlso OdbcReader("tb1_A01901").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01901")), """", """""") & """", "")       '#019
                    strBuf = strBuf & "," & OdbcReader("tb1_A03901")       '#039
                    strBuf = strBuf & "," & OdbcReader("tb1_A04001")       '#040

                    ' Block 02 repeats the block 01 layout under the A labels; blocks 03 and 04
                    ' below do the same for B and C.
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01002")) AndAlso OdbcReader("tb1_A01002").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01002")), """", """""") & """", "")       '#010A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03102")       '#031A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03202")       '#032A
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01602")) AndAlso OdbcReader("tb1_A01602").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01602")), """", """""") & """", "")       '#016A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03702")       '#037A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03802")       '#038A
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01302")) AndAlso OdbcReader("tb1_A01302").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01302")), """", """""") & """", "")       '#013A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03402")       '#034A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03502")       '#035A
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01902")) AndAlso OdbcReader("tb1_A01902").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01902")), """", """""") & """", "")       '#019A
                    strBuf = strBuf & "," & OdbcReader("tb1_A03902")       '#039A
                    strBuf = strBuf & "," & OdbcReader("tb1_A04002")       '#040A

                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01003")) AndAlso OdbcReader("tb1_A01003").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01003")), """", """""") & """", "")       '#010B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03103")       '#031B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03203")       '#032B
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01603")) AndAlso OdbcReader("tb1_A01603").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01603")), """", """""") & """", "")       '#016B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03703")       '#037B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03803")       '#038B
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01303")) AndAlso OdbcReader("tb1_A01303").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01303")), """", """""") & """", "")       '#013B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03403")       '#034B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03503")       '#035B
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01903")) AndAlso OdbcReader("tb1_A01903").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01903")), """", """""") & """", "")       '#019B
                    strBuf = strBuf & "," & OdbcReader("tb1_A03903")       '#039B
                    strBuf = strBuf & "," & OdbcReader("tb1_A04003")       '#040B

                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01004")) AndAlso OdbcReader("tb1_A01004").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01004")), """", """""") & """", "")       '#010C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03104")       '#031C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03204")       '#032C
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01604")) AndAlso OdbcReader("tb1_A01604").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01604")), """", """""") & """", "")       '#016C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03704")       '#037C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03804")       '#038C
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01304")) AndAlso OdbcReader("tb1_A01304").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01304")), """", """""") & """", "")       '#013C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03404")       '#034C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03504")       '#035C
                    strBuf = strBuf & "," & If((Not IsDBNull(OdbcReader("tb1_A01904")) AndAlso OdbcReader("tb1_A01904").Length > 0), """" & Replace(CStr(OdbcReader("tb1_A01904")), """", """""") & """", "")       '#019C
                    strBuf = strBuf & "," & OdbcReader("tb1_A03904")       '#039C
                    strBuf = strBuf & "," & OdbcReader("tb1_A04004")       '#040C

                    ' The eight single items follow the header order, in which 047 and 048 come
                    ' before 044 and 045.
                    strBuf = strBuf & "," & OdbcReader("tb1_A041")       '#041
                    strBuf = strBuf & "," & OdbcReader("tb1_A042")       '#042
                    strBuf = strBuf & "," & OdbcReader("tb1_A047")       '#047
                    strBuf = strBuf & "," & OdbcReader("tb1_A048")       '#048
                    strBuf = strBuf & "," & OdbcReader("tb1_A044")       '#044
                    strBuf = strBuf & "," & OdbcReader("tb1_A045")       '#045
                    strBuf = strBuf & "," & OdbcReader("tb1_A049")       '#049
                    strBuf = strBuf & "," & OdbcReader("tb1_A050")       '#050

                    ' Every data line passes through CNM_CUT before it is written; the header line
                    ' does not.
                    writer.WriteLine(CNM_CUT(strBuf))

                    OUTCNT = OUTCNT + 1
                End While
            End If

            ' Closing here flushes the buffered output before ER_FLAG is cleared, so a failure
            ' while flushing is still caught and cleaned up.
            writer.Close()
            ER_FLAG = False

        Catch ex As Exception
            OUTCNT = 0
            ' The new exception carries the function name in its message and keeps the original as
            ' InnerException for the caller.
            Throw New Exception("基25F1続CSV出力 " & ex.Message, ex)
        Finally
            If ER_FLAG Then
                writer.Close()
            End If
            ' This also runs after an exception, which sets OUTCNT to 0. If no rows were written,
            ' or the export failed, the file is deleted. Otherwise the rows written are added to
            ' the running total CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is not reset in this method, so it grows across successive calls; when
                ' OUTCNT is 0 but the file is already missing, this branch adds zero.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been kept or deleted, whether or not
            ' an exception occurred.
            If OdbcReader IsNot Nothing Then
                OdbcReader.Dispose()
            End If
        End Try

        基25F1続CSV出力 = True

    End Function
End Class
