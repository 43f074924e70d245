' Two export routines read rows from a yearly form table and write them as a Shift_JIS (code page
' 932) CSV file at the given path, one header row plus one quoted row per record. 基2CSV出力 reads
' 様式1H and 基7CSV出力 reads 様式3H. Both build the same style of filter on year, prefecture and
' insurer, add the insurer name looked up through Refer, and pass each finished line through
' CNM_CUT before writing. They share the class counters OUTCNT and CHKCNT: OUTCNT counts this
' call's data rows, and CHKCNT gathers the counts of the files that are kept. Option Strict Off is
' what lets the loops call .Length on reader values and compare them with strings through late
' binding.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Web
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class CSVCLASS


    ''' <summary>
    ''' Returns True on success and otherwise throws; the early False assignment is replaced before
    ''' any normal return. g選択 chooses the scope: 0 exports one insurer, 1 exports every insurer
    ''' whose master row has SEL=1, and any other value matches no rows, which leaves only the
    ''' header row and so deletes the file.
    ''' </summary>
    Public Function 基2CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim wDATA As String = ""
        Dim OUTCSV_open As Boolean = False
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.H011 As tb1_H011"
        sql += ",tb1.H012A As tb1_H012A"
        sql += ",tb1.H013 As tb1_H013"
        sql += ",tb1.H017 As tb1_H017"
        sql += ",tb1.H018 As tb1_H018"
        sql += ",tb1.H019 As tb1_H019"
        sql += ",tb1.H020 As tb1_H020"
        sql += ",tb1.H021 As tb1_H021"
        sql += ",tb1.H031 As tb1_H031"
        sql += ",tb1.H032 As tb1_H032"
        sql += " from 様式1H As tb1 "
        ' Only the year is a quoted string, with single quotes doubled. The two numbers pass
        ' through Val, so "013" becomes 13 and text that is not a number becomes 0.
        sql += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' g選択 is written into the SQL text, so with 0 the clause reads "(0=0 and tb1.保険者番号=12) or
        ' (0=1 and ...)" and only the first branch can be true.
        sql += "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        sql += "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基2CSV出力 = False
        ' Code page 932 is Shift_JIS, which the Japanese header and names are written in.
        Dim FILEEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before Try with append set to False, so an existing file is
        ' overwritten. If opening fails, the exception escapes before Finally, so no file is
        ' deleted and CHKCNT is unchanged.
        Dim objFileWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, FILEEncode)     '新規書き込み
        OUTCSV_open = True
        Try

            ' The header is built from literals and has 14 columns, matching the 14 values that
            ' each data row appends below.
            wDATA = ""
            wDATA += """年度"""
            wDATA += ",""都道府県番号"""
            wDATA += ",""市町村番号"""
            wDATA += ",""市町村名"""
            wDATA += ",""#011"""
            wDATA += ",""#012"""
            wDATA += ",""#013 #014 #015"""
            wDATA += ",""#017"""
            wDATA += ",""#018"""
            wDATA += ",""#019"""
            wDATA += ",""#020"""
            wDATA += ",""#021"""
            wDATA += ",""#031"""
            wDATA += ",""#032"""
            objFileWriter.WriteLine(wDATA)
            ' Reset after the header, so the count excludes the header row and the Finally block
            ' can tell a file with only a header from one with data.
            OUTCNT = 0
            myReader = DBC.ExecuteSql2(sql)
            If myReader.HasRows = True Then
                Do While myReader.Read
                    Dim wBIRTHDAY As Date = myReader("tb1_年度")
                    wDATA = ""
                    ' A year value equal to 2019/01/01 is moved five months to 2019/06/01 before
                    ' the year-label conversion. Every other year is converted as it stands.
                    If myReader("tb1_年度") = "2019/01/01" Then
                        wDATA += """" & GetWareki2(DateAdd("M", 5, myReader("tb1_年度")), "ggJJ年度") & """"
                    Else
                        wDATA += """" & GetWareki2(myReader("tb1_年度"), "ggJJ年度") & """"
                    End If
                    ' Val then a zero-padded format: prefecture 1 gives "01", and insurer 7 gives
                    ' "007".
                    wDATA += "," & Val(myReader("tb1_都道府県番号")).ToString("00")
                    wDATA += "," & Val(myReader("tb1_保険者番号")).ToString("000")
                    ' The name comes from the insurer master by matching TCD and HCD to this row's
                    ' numbers. It is always quoted, but embedded quotes are not doubled here,
                    ' unlike in the text fields below.
                    wDATA += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & myReader("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader("tb1_保険者番号")) & """"
                    ' Text fields are quoted with inner quotes doubled, so ab"c becomes "ab""c". A
                    ' null or zero-length value becomes an empty field with no quotes.
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H011")) _
                                                                   AndAlso myReader("tb1_H011").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H011")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H012A")) _
                                                                   AndAlso myReader("tb1_H012A").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H012A")), """", """""") & """", "")
                    ' A null date still writes a quoted placeholder, so the row keeps its column
                    ' count.
                    If Not IsDBNull(myReader("tb1_H013")) Then
                        wDATA += ",""" & GetWareki2(myReader("tb1_H013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        wDATA += ",""" & "　　  年  月  日" & """"
                    End If
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H017")) _
                                                                   AndAlso myReader("tb1_H017").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H017")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H018")) _
                                                                   AndAlso myReader("tb1_H018").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H018")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H019")) _
                                                                   AndAlso myReader("tb1_H019").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H019")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H020")) _
                                                                   AndAlso myReader("tb1_H020").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H020")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H021")) _
                                                                   AndAlso myReader("tb1_H021").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H021")), """", """""") & """", "")

                    ' These two values are appended raw, with no quoting or escaping.
                    wDATA = wDATA & "," & myReader("tb1_H031")
                    wDATA = wDATA & "," & myReader("tb1_H032")
                    ' CNM_CUT receives the whole assembled line, so it sees the separators and
                    ' quotes as well as the values.
                    objFileWriter.WriteLine(CNM_CUT(wDATA))
                    OUTCNT = OUTCNT + 1
                Loop

            End If
            ' Closing here on success and clearing the flag keeps Finally from closing the writer
            ' a second time.
            objFileWriter.Close()
            OUTCSV_open = False
            Exit Try
        Catch ex As Exception
            ' Zeroing the count makes Finally delete the partial file. The rethrow keeps the
            ' original exception as the inner one and prefixes the routine name.
            OUTCNT = 0
            Throw New Exception("基2CSV出力 " & ex.Message, ex)
        Finally
            ' On a failure the writer is still open, and it is closed before the file can be
            ' deleted below.
            If OUTCSV_open = True Then objFileWriter.Close()
            ' A file holding only the header row is deleted. Only files that keep data rows add
            ' their count to CHKCNT. This also runs after an exception, which sets OUTCNT to 0,
            ' so a failure partway through deletes the file and adds nothing to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been handled. It is Nothing when the
            ' query call itself threw.
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        基2CSV出力 = True
    End Function
    ''' <summary>
    ''' Same flow, filter and return rule as 基2CSV出力, but it reads 様式3H and ends each row with a
    ''' second date field and four raw values instead of two raw values.
    ''' </summary>
    Public Function 基7CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim wDATA As String = ""
        Dim OUTCSV_open As Boolean = False
        ' The column list ends with H031 and H034 through H037. H031 is handled as a date, not as
        ' a raw value as in 基2CSV出力.
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.H011 As tb1_H011"
        sql += ",tb1.H012A As tb1_H012A"
        sql += ",tb1.H013 As tb1_H013"
        sql += ",tb1.H017 As tb1_H017"
        sql += ",tb1.H018 As tb1_H018"
        sql += ",tb1.H019 As tb1_H019"
        sql += ",tb1.H020 As tb1_H020"
        sql += ",tb1.H021 As tb1_H021"
        sql += ",tb1.H031 As tb1_H031"
        sql += ",tb1.H034 As tb1_H034"
        sql += ",tb1.H035 As tb1_H035"
        sql += ",tb1.H036 As tb1_H036"
        sql += ",tb1.H037 As tb1_H037"
        sql += " from 様式3H As tb1 "
        sql += " where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sql += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        sql += "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")"
        sql += "  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基7CSV出力 = False
        ' Same Shift_JIS overwrite rule as above: a failure while opening escapes without cleanup.
        Dim FILEEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFileWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, FILEEncode)     '新規書き込み
        OUTCSV_open = True
        Try

            ' This header has 17 columns. The combined "#031 #032 #033" heading covers the single
            ' H031 date column.
            wDATA = ""
            wDATA += """年度"""
            wDATA += ",""都道府県番号"""
            wDATA += ",""市町村番号"""
            wDATA += ",""市町村名"""
            wDATA += ",""#011"""
            wDATA += ",""#012"""
            wDATA += ",""#013 #014 #015"""
            wDATA += ",""#017"""
            wDATA += ",""#018"""
            wDATA += ",""#019"""
            wDATA += ",""#020"""
            wDATA += ",""#021"""
            wDATA += ",""#031 #032 #033"""
            wDATA += ",""#034"""
            wDATA += ",""#035"""
            wDATA += ",""#036"""
            wDATA += ",""#037"""
            objFileWriter.WriteLine(wDATA)
            OUTCNT = 0
            ' The SQL text is passed to DBC.ExecuteSql2, and the reader it returns is consumed in
            ' order by year, prefecture and insurer.
            myReader = DBC.ExecuteSql2(sql)
            If myReader.HasRows = True Then
                Do While myReader.Read
                    Dim wBIRTHDAY As Date = myReader("tb1_年度")
                    wDATA = ""
                    ' Same five-month shift of the 2019/01/01 year value as in 基2CSV出力.
                    If myReader("tb1_年度") = "2019/01/01" Then
                        wDATA += """" & GetWareki2(DateAdd("M", 5, myReader("tb1_年度")), "ggJJ年度") & """"
                    Else
                        wDATA += """" & GetWareki2(myReader("tb1_年度"), "ggJJ年度") & """"
                    End If
                    wDATA += "," & Val(myReader("tb1_都道府県番号")).ToString("00")
                    wDATA += "," & Val(myReader("tb1_保険者番号")).ToString("000")
                    wDATA += ",""" & Refer("保険者マスタ", "HNM", "TCD=" & myReader("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader("tb1_保険者番号")) & """"
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H011")) _
                                                                   AndAlso myReader("tb1_H011").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H011")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H012A")) _
                                                                   AndAlso myReader("tb1_H012A").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H012A")), """", """""") & """", "")
                    If Not IsDBNull(myReader("tb1_H013")) Then
                        wDATA += ",""" & GetWareki2(myReader("tb1_H013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        wDATA += ",""" & "　　  年  月  日" & """"
                    End If
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H017")) _
                                                                   AndAlso myReader("tb1_H017").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H017")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H018")) _
                                                                   AndAlso myReader("tb1_H018").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H018")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H019")) _
                                                                   AndAlso myReader("tb1_H019").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H019")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H020")) _
                                                                   AndAlso myReader("tb1_H020").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H020")), """", """""") & """", "")
                    wDATA = wDATA & "," & If(Not IsDBNull(myReader("tb1_H021")) _
                                                                   AndAlso myReader("tb1_H021").Length > 0,
                                                                    """" & Replace(CStr(myReader("tb1_H021")), """", """""") & """", "")

                    ' Like H013, a null H031 writes the blank date placeholder so the column count
                    ' stays at 17.
                    If Not IsDBNull(myReader("tb1_H031")) Then
                        wDATA += ",""" & GetWareki2(myReader("tb1_H031"), "ggJJ年ZM月ZD日") & """"
                    Else
                        wDATA += ",""" & "　　  年  月  日" & """"
                    End If
                    ' The four trailing values are appended without quotes or escaping.
                    wDATA = wDATA & "," & myReader("tb1_H034")
                    wDATA = wDATA & "," & myReader("tb1_H035")
                    wDATA = wDATA & "," & myReader("tb1_H036")
                    wDATA = wDATA & "," & myReader("tb1_H037")
                    objFileWriter.WriteLine(CNM_CUT(wDATA))
                    OUTCNT = OUTCNT + 1
                Loop

            End If
            objFileWriter.Close()
            OUTCSV_open = False
            Exit Try
        Catch ex As Exception
            OUTCNT = 0
            Throw New Exception("基7CSV出力 " & ex.Message, ex)
        Finally
            If OUTCSV_open = True Then objFileWriter.Close()
            ' Same cleanup as in 基2CSV出力: a file holding only the header row, or one left after a
            ' failure, is deleted, and only a kept file adds its count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        基7CSV出力 = True
    End Function
End Class
