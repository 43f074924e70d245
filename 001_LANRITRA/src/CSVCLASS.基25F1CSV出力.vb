' Exports one year's rows of 様式24HF1 for one prefecture to a Shift_JIS CSV file, either for a
' single insurer or for every insurer flagged in 保険者マスタ. The method builds the SQL text first,
' writes a fixed header line, then reads the rows through DBC.ExecuteSql2 and formats each one.
' Insurer names come from Refer, and every data line passes through CNM_CUT before it is written.
' Two counters kept outside the method, OUTCNT and CHKCNT, link this export to its callers: OUTCNT
' counts the data lines of this file and is added into CHKCNT only when the file is kept. A run
' that writes no data rows, or that fails, leaves no file behind.
Imports System.IO

Partial Public Class CSVCLASS

#Region "外部変数"
#End Region


#Region "基25F1CSV出力"
    ''' <summary>
    ''' g選択 picks the filter: 0 exports the single insurer pﾎｹﾝｼｬﾊﾞﾝｼﾞｳ, and 1 exports every insurer
    ''' of the prefecture whose master row has SEL=1. Any other value matches no rows, so only a
    ''' header is written and the file is then deleted. The method returns True whenever it
    ''' completes, and failures surface as exceptions rather than as a False result.
    ''' </summary>
    Public Function 基25F1CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Holds the header line, which is built once inside Try.
        Dim sel As String = ""
        '****************** 変数宣言 ******************************
        '
        Dim READ_Renamed As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SelectSTR As String = ""
        ' Rebuilt from empty for each record, so no text carries over from the previous line.
        Dim OutString As String = ""
        ' True while objWriter is open and the normal path has not yet closed it, so Finally
        ' closes the writer only when an exception cut the normal path short.
        Dim CloseFlg As Boolean = False
        '
        '****************** 処理 **********************************
        'データー抽出処理
        SelectSTR = "select "      '1にはおかしなデーターがあります
        ' The query returns 59 columns: three key columns, 48 answer columns in four groups of
        ' twelve (suffixes 01 to 04), and eight single-answer columns. Every alias carries the
        ' tb1_ prefix, which is the name the reader loop uses.
        SelectSTR = SelectSTR & " tb1.年度 As tb1_年度"
        SelectSTR = SelectSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSTR = SelectSTR & ",tb1.保険者番号 As tb1_保険者番号"
        ' Within each group the order A010, A031, A032, A016, A037, A038, A013, A034, A035, A019,
        ' A039, A040 must match both the header order and the row-building order, because position
        ' is the only link between a CSV field and its column.
        SelectSTR = SelectSTR & ",tb1.A01001 As tb1_A01001"
        SelectSTR = SelectSTR & ",tb1.A03101 As tb1_A03101"
        SelectSTR = SelectSTR & ",tb1.A03201 As tb1_A03201"
        SelectSTR = SelectSTR & ",tb1.A01601 As tb1_A01601"
        SelectSTR = SelectSTR & ",tb1.A03701 As tb1_A03701"
        SelectSTR = SelectSTR & ",tb1.A03801 As tb1_A03801"
        SelectSTR = SelectSTR & ",tb1.A01301 As tb1_A01301"
        SelectSTR = SelectSTR & ",tb1.A03401 As tb1_A03401"
        SelectSTR = SelectSTR & ",tb1.A03501 As tb1_A03501"
        SelectSTR = SelectSTR & ",tb1.A01901 As tb1_A01901"
        SelectSTR = SelectSTR & ",tb1.A03901 As tb1_A03901"
        SelectSTR = SelectSTR & ",tb1.A04001 As tb1_A04001"
        SelectSTR = SelectSTR & ",tb1.A01002 As tb1_A01002"
        SelectSTR = SelectSTR & ",tb1.A03102 As tb1_A03102"
        SelectSTR = SelectSTR & ",tb1.A03202 As tb1_A03202"
        SelectSTR = SelectSTR & ",tb1.A01602 As tb1_A01602"
        SelectSTR = SelectSTR & ",tb1.A03702 As tb1_A03702"
        SelectSTR = SelectSTR & ",tb1.A03802 As tb1_A03802"
        SelectSTR = SelectSTR & ",tb1.A01302 As tb1_A01302"
        SelectSTR = SelectSTR & ",tb1.A03402 As tb1_A03402"
        SelectSTR = SelectSTR & ",tb1.A03502 As tb1_A03502"
        SelectSTR = SelectSTR & ",tb1.A01902 As tb1_A01902"
        SelectSTR = SelectSTR & ",tb1.A03902 As tb1_A03902"
        SelectSTR = SelectSTR & ",tb1.A04002 As tb1_A04002"
        SelectSTR = SelectSTR & ",tb1.A01003 As tb1_A01003"
        SelectSTR = SelectSTR & ",tb1.A03103 As tb1_A03103"
        SelectSTR = SelectSTR & ",tb1.A03203 As tb1_A03203"
        SelectSTR = SelectSTR & ",tb1.A01603 As tb1_A01603"
        SelectSTR = SelectSTR & ",tb1.A03703 As tb1_A03703"
        SelectSTR = SelectSTR & ",tb1.A03803 As tb1_A03803"
        SelectSTR = SelectSTR & ",tb1.A01303 As tb1_A01303"
        SelectSTR = SelectSTR & ",tb1.A03403 As tb1_A03403"
        SelectSTR = SelectSTR & ",tb1.A03503 As tb1_A03503"
        SelectSTR = SelectSTR & ",tb1.A01903 As tb1_A01903"
        SelectSTR = SelectSTR & ",tb1.A03903 As tb1_A03903"
        SelectSTR = SelectSTR & ",tb1.A04003 As tb1_A04003"
        SelectSTR = SelectSTR & ",tb1.A01004 As tb1_A01004"
        SelectSTR = SelectSTR & ",tb1.A03104 As tb1_A03104"
        SelectSTR = SelectSTR & ",tb1.A03204 As tb1_A03204"
        SelectSTR = SelectSTR & ",tb1.A01604 As tb1_A01604"
        SelectSTR = SelectSTR & ",tb1.A03704 As tb1_A03704"
        SelectSTR = SelectSTR & ",tb1.A03804 As tb1_A03804"
        SelectSTR = SelectSTR & ",tb1.A01304 As tb1_A01304"
        SelectSTR = SelectSTR & ",tb1.A03404 As tb1_A03404"
        SelectSTR = SelectSTR & ",tb1.A03504 As tb1_A03504"
        SelectSTR = SelectSTR & ",tb1.A01904 As tb1_A01904"
        SelectSTR = SelectSTR & ",tb1.A03904 As tb1_A03904"
        SelectSTR = SelectSTR & ",tb1.A04004 As tb1_A04004"
        ' These eight columns are not in numeric order (A047 and A048 come before A044), and the
        ' header and row code follow this same order.
        SelectSTR = SelectSTR & ",tb1.A041 As tb1_A041"
        SelectSTR = SelectSTR & ",tb1.A042 As tb1_A042"
        SelectSTR = SelectSTR & ",tb1.A047 As tb1_A047"
        SelectSTR = SelectSTR & ",tb1.A048 As tb1_A048"
        SelectSTR = SelectSTR & ",tb1.A044 As tb1_A044"
        SelectSTR = SelectSTR & ",tb1.A045 As tb1_A045"
        SelectSTR = SelectSTR & ",tb1.A049 As tb1_A049"
        SelectSTR = SelectSTR & ",tb1.A050 As tb1_A050"

        SelectSTR = SelectSTR & " from 様式24HF1 As tb1 "

        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture and
        ' insurer numbers pass through Val, so text such as "12abc" becomes 12 and "abc" becomes
        ' 0. g選択 is written in as a literal so the database picks the branch; for example, g選択=1
        ' yields ((1=0 and ...) or (1=1 and (select SEL ...)=1)), so only the master's SEL
        ' decides.
        SelectSTR = SelectSTR & " where tb1.年度='" & Replace(pﾈﾝﾄﾞ & "", "'", "''") & "'" _
                              & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                              & "   and   ((" & g選択 & "=0" _
                              & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")" _
                              & "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号" _
                              & "   and   HCD=tb1.保険者番号)=1)) "
        '
        SelectSTR = SelectSTR & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        '
        基25F1CSV出力 = False
        '
        'ファイルの場所と名前を指定する
        Dim Fenc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so an existing file at pPATH is overwritten, and code page 932 is
        ' Shift_JIS. This line sits outside Try, so an error while opening the file propagates
        ' unchanged, without the method-name prefix and without the cleanup in Finally.
        Dim objWriter As New StreamWriter(pPATH, False, Fenc)
        CloseFlg = True

        '
        Try
            '***** CSV出力　ヘッダー処理 *****
            sel = ""
            ' The header has 60 fields: year, prefecture, insurer number and insurer name, then
            ' one field per answer column. The name field has no query column and is filled from
            ' Refer. Groups 2 to 4 reuse the group 1 codes with the suffixes A, B and C.
            sel = sel & """年度"""
            sel = sel & ",""都道府県番号"""
            sel = sel & ",""市町村番号"""
            sel = sel & ",""市町村名"""
            sel = sel & ",""#010"""      '問１
            sel = sel & ",""#031"""
            sel = sel & ",""#032"""
            sel = sel & ",""#016"""
            sel = sel & ",""#037"""
            sel = sel & ",""#038"""
            sel = sel & ",""#013"""
            sel = sel & ",""#034"""
            sel = sel & ",""#035"""
            sel = sel & ",""#019"""
            sel = sel & ",""#039"""
            sel = sel & ",""#040"""      '問1(計)
            sel = sel & ",""#010A"""     '問2-1
            sel = sel & ",""#031A"""
            sel = sel & ",""#032A"""
            sel = sel & ",""#016A"""
            sel = sel & ",""#037A"""
            sel = sel & ",""#038A"""
            sel = sel & ",""#013A"""
            sel = sel & ",""#034A"""
            sel = sel & ",""#035A"""
            sel = sel & ",""#019A"""
            sel = sel & ",""#039A"""
            sel = sel & ",""#040A"""     '問2-1(計)
            sel = sel & ",""#010B"""     '問2-2
            sel = sel & ",""#031B"""
            sel = sel & ",""#032B"""
            sel = sel & ",""#016B"""
            sel = sel & ",""#037B"""
            sel = sel & ",""#038B"""
            sel = sel & ",""#013B"""
            sel = sel & ",""#034B"""
            sel = sel & ",""#035B"""
            sel = sel & ",""#019B"""
            sel = sel & ",""#039B"""
            sel = sel & ",""#040B"""     '問2-2(計)
            sel = sel & ",""#010C"""     '問2-3
            sel = sel & ",""#031C"""
            sel = sel & ",""#032C"""
            sel = sel & ",""#016C"""
            sel = sel & ",""#037C"""
            sel = sel & ",""#038C"""
            sel = sel & ",""#013C"""
            sel = sel & ",""#034C"""
            sel = sel & ",""#035C"""
            sel = sel & ",""#019C"""
            sel = sel & ",""#039C"""
            sel = sel & ",""#040C"""     '問2-3(計)
            sel = sel & ",""#041"""      '問3
            sel = sel & ",""#042"""      '問4
            sel = sel & ",""#047"""      '問5
            sel = sel & ",""#048"""      '問6
            sel = sel & ",""#044"""      '問7
            sel = sel & ",""#045"""      '問8
            sel = sel & ",""#049"""      '問9
            sel = sel & ",""#050"""      '問10
            ' The header is written before the query runs. If the query fails, the file exists
            ' holding only the header, and Finally deletes it because OUTCNT is 0.
            objWriter.WriteLine(sel)
            ' Reset here so the amount added to CHKCNT in Finally covers only the rows of this
            ' file.
            OUTCNT = 0
            READ_Renamed = DBC.ExecuteSql2(SelectSTR)
            ' With no rows the loop is skipped, only the header remains, and Finally removes the
            ' file.
            If READ_Renamed.HasRows Then
                While READ_Renamed.Read()                   '１レコード読込ループ
                    'レコードに書き込む
                    Dim p As Date = READ_Renamed("tb1_年度")
                    OutString = ""

                    ' The year column is converted by GetWareki2 with the format "ggJJ年度" and
                    ' written inside double quotes.
                    OutString += """" & GetWareki2(READ_Renamed("tb1_年度"), "ggJJ年度") & """"

                    ' Val returns a Double, which the pattern pads with zeros: prefecture 1 gives
                    ' "01" and insurer 7 gives "007". Wider values are written in full, so 1234
                    ' stays "1234".
                    OutString = OutString & "," & Val(READ_Renamed("tb1_都道府県番号")).ToString("00")
                    OutString = OutString & "," & Val(READ_Renamed("tb1_保険者番号")).ToString("000")
                    ' One Refer lookup runs per row, with a condition built from the raw key
                    ' values of that row, and the returned name is wrapped in double quotes.
                    OutString = OutString & ",""" & Refer("保険者マスタ", "HNM", _
                        "TCD=" & READ_Renamed("tb1_都道府県番号") & " AND " & _
                        "HCD" & "=" & READ_Renamed("tb1_保険者番号")) & """"

                    ' The free-text columns (A010, A016, A013 and A019 of each group) are quoted
                    ' with embedded double quotes doubled, so ab"c becomes "ab""c". DBNull or an
                    ' empty value yields an empty unquoted field, which keeps the field count at
                    ' 60.
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01001")) AndAlso _
                                                                 READ_Renamed("tb1_A01001").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01001")), """", """""") & """", "")
                    ' The remaining answer columns are appended unquoted, exactly as the reader
                    ' returns them.
                    OutString = OutString & "," & READ_Renamed("tb1_A03101")
                    OutString = OutString & "," & READ_Renamed("tb1_A03201")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01601")) AndAlso _
                                                                 READ_Renamed("tb1_A01601").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01601")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03701")
                    OutString = OutString & "," & READ_Renamed("tb1_A03801")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01301")) AndAlso _
                                                                 READ_Renamed("tb1_A01301").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01301")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03401")
                    OutString = OutString & "," & READ_Renamed("tb1_A03501")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01901")) AndAlso _
                                                                 READ_Renamed("tb1_A01901").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01901")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03901")
                    OutString = OutString & "," & READ_Renamed("tb1_A04001")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01002")) AndAlso _
                                                                 READ_Renamed("tb1_A01002").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01002")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03102")
                    OutString = OutString & "," & READ_Renamed("tb1_A03202")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01602")) AndAlso _
                                                                 READ_Renamed("tb1_A01602").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01602")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03702")
                    OutString = OutString & "," & READ_Renamed("tb1_A03802")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01302")) AndAlso _
                                                                 READ_Renamed("tb1_A01302").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01302")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03402")
                    OutString = OutString & "," & READ_Renamed("tb1_A03502")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01902")) AndAlso _
                                                                 READ_Renamed("tb1_A01902").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01902")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03902")
                    OutString = OutString & "," & READ_Renamed("tb1_A04002")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01003")) AndAlso _
                                                                 READ_Renamed("tb1_A01003").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01003")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03103")
                    OutString = OutString & "," & READ_Renamed("tb1_A03203")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01603")) AndAlso _
                                                                 READ_Renamed("tb1_A01603").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01603")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03703")
                    OutString = OutString & "," & READ_Renamed("tb1_A03803")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01303")) AndAlso _
                                                                 READ_Renamed("tb1_A01303").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01303")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03403")
                    OutString = OutString & "," & READ_Renamed("tb1_A03503")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01903")) AndAlso _
                                                                 READ_Renamed("tb1_A01903").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01903")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03903")
                    OutString = OutString & "," & READ_Renamed("tb1_A04003")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01004")) AndAlso _
                                                                 READ_Renamed("tb1_A01004").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01004")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03104")
                    OutString = OutString & "," & READ_Renamed("tb1_A03204")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01604")) AndAlso _
                                                                 READ_Renamed("tb1_A01604").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01604")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03704")
                    OutString = OutString & "," & READ_Renamed("tb1_A03804")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01304")) AndAlso _
                                                                 READ_Renamed("tb1_A01304").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01304")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03404")
                    OutString = OutString & "," & READ_Renamed("tb1_A03504")
                    OutString = OutString & "," & If(Not IsDBNull(READ_Renamed("tb1_A01904")) AndAlso _
                                                                 READ_Renamed("tb1_A01904").Length > 0, """" & Replace(CStr(READ_Renamed("tb1_A01904")), """", """""") & """", "")
                    OutString = OutString & "," & READ_Renamed("tb1_A03904")
                    OutString = OutString & "," & READ_Renamed("tb1_A04004")
                    ' The eight single-answer columns follow, also unquoted, in the same order as
                    ' the header.
                    OutString = OutString & "," & READ_Renamed("tb1_A041")
                    OutString = OutString & "," & READ_Renamed("tb1_A042")
                    OutString = OutString & "," & READ_Renamed("tb1_A047")
                    OutString = OutString & "," & READ_Renamed("tb1_A048")
                    OutString = OutString & "," & READ_Renamed("tb1_A044")
                    OutString = OutString & "," & READ_Renamed("tb1_A045")
                    OutString = OutString & "," & READ_Renamed("tb1_A049")
                    OutString = OutString & "," & READ_Renamed("tb1_A050")

                    ' Each finished line passes through CNM_CUT before it is written. OUTCNT is
                    ' incremented only after WriteLine returns, so it counts lines actually handed
                    ' to the writer.
                    objWriter.WriteLine(CNM_CUT(OutString))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            '
            objWriter.Close()
            ' Clearing the flag after the normal Close stops Finally from closing the writer a
            ' second time.
            CloseFlg = False
            '
            '
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partial file and add nothing to CHKCNT
            ' for the failed run.
            OUTCNT = 0
            ' The caught exception is kept as InnerException, and its message is prefixed with the
            ' method name so the caller can tell which export failed.
            Throw New Exception("基25F1CSV出力 " & ex.Message, ex)
        Finally
            ' When this is reached after an exception, the writer is still open and must be closed
            ' before the file can be deleted below.
            If CloseFlg = True Then
                objWriter.Close()
            End If
            ' A file holding only the header is deleted, and so is one from a run that failed,
            ' because Catch sets OUTCNT to 0. Otherwise the rows written are added to CHKCNT and
            ' the file is kept.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been kept or deleted. It is still
            ' Nothing when the failure happened before ExecuteSql2 returned.
            If READ_Renamed IsNot Nothing Then
                READ_Renamed.Dispose()
            End If
        End Try

        基25F1CSV出力 = True
        '
    End Function
#End Region


End Class
