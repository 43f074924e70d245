' Exports rows of the 様式23HF04N and 様式23HF042N tables for one year, prefecture and insurer as
' comma-separated lines, appending them to a text file in code page 932 (Shift-JIS). Each of the
' four functions follows the same steps. It builds a SELECT with the same filter, reads rows
' through DBC.ExecuteSql2, and swaps in the OLDHCD value from 保険者マスタ when one is found. It then
' writes a quoted record key followed by eleven values through CNM_CUT. The first two functions
' pick a column group by a two-digit index and take the record code from a caller-supplied row
' number; the last two read fixed I-suffixed columns with codes 09 and 10. All four share the
' class fields OUTCNT, reset on each call, and CHKCNT, which accumulates written lines across
' calls, so several calls can append to one path.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.IO.StreamWriter
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True after writing. Any failure inside the Try is rethrown with the function name
    ''' prefixed, so a caller never receives the False assigned below.
    ''' </summary>
    Public Function 基FD023F4続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = String.Empty
        Dim wHCD As String
        Dim wOUTLINE As String = String.Empty

        Dim SW_OPEN As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks a member of a column family. With pINDX = 3 this selects H01003, still
        ' aliased tb1_H010, so the reads below use fixed names whatever the index; pINDX above 99
        ' gives three digits.
        SQL += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL += ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL += ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        SQL += ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQL += ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQL += ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQL += ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQL += ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        SQL += ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL += ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL += ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        ' The ten columns here are H091 to H100 for the chosen index, written in this order after
        ' the quoted H010 value.
        SQL += " from 様式23HF04N As tb1 "
        ' 年度 is compared as text with apostrophes doubled. The two numbers go through Val, so a
        ' blank or non-numeric argument filters on 0.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F4続01 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opened in append mode before the Try, so an existing file keeps its earlier lines and a
        ' missing one is created. A failure to open leaves the function without the name prefix.
        Dim SW As New StreamWriter(pPATH, True, enc)
        ' Lets the Finally block close the writer only when the normal path has not, for example
        ' when a read or lookup throws mid-loop.
        SW_OPEN = True

        Try
            ' Class-level counter, reset on each call. The Finally block uses it to choose between
            ' deleting an empty file and adding to CHKCNT.
            OUTCNT = 0
            ' The returned reader stays open across the loop and is disposed in Finally, even when
            ' the loop throws.
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do While RS.Read
                    ' 年度 is read as a Date here; only its four-digit year is used, to supply the
                    ' two-digit year in the key.
                    Dim WNEN As Date = RS.Item("tb1_年度")
                    Dim W年度 As String = RS.Item("tb1_年度")
                    Dim W都道府県 As String = RS.Item("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer. A result of "0" is
                    ' cleared, and an empty result makes the key fall back to the row's own 保険者番号.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' Val then ToString("000") pads to three digits, so 7 becomes "007". Values
                    ' above 999 keep all their digits, which makes the key longer.
                    Dim W保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, RS.Item("tb1_保険者番号")))).ToString("000")

                    Dim WCODE As String = p行.ToString("00")
                    '基データレコード(01)出力
                    wOUTLINE = ""
                    ' The key is "3F8", the two-digit row number, the last two digits of the year,
                    ' the two-digit prefecture and the insurer, all inside double quotes. For
                    ' example, p行 = 5, year 2023, prefecture 13 and insurer 7 give "3F8052313007".
                    wOUTLINE &= Chr(34) & "3F8" & WCODE & WNEN.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & W保険者番号 & Chr(34)
                    ' Only this value is quoted as text. The ten numeric columns that follow are
                    ' written bare, in their default string form.
                    wOUTLINE &= "," & Chr(34) & RS.Item("tb1_H010") & Chr(34)
                    wOUTLINE &= "," & RS.Item("tb1_H091")
                    wOUTLINE &= "," & RS.Item("tb1_H092")
                    wOUTLINE &= "," & RS.Item("tb1_H093")
                    wOUTLINE &= "," & RS.Item("tb1_H094")
                    wOUTLINE &= "," & RS.Item("tb1_H095")
                    wOUTLINE &= "," & RS.Item("tb1_H096")
                    wOUTLINE &= "," & RS.Item("tb1_H097")
                    wOUTLINE &= "," & RS.Item("tb1_H098")
                    wOUTLINE &= "," & RS.Item("tb1_H099")
                    wOUTLINE &= "," & RS.Item("tb1_H100")
                    ' CNM_CUT receives the whole assembled line, and its result is what lands in
                    ' the file.
                    SW.WriteLine(CNM_CUT(wOUTLINE))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered lines before the Finally block measures the file
            ' length. Measuring before the close could see a file that still looks empty.
            SW.Close()
            SW_OPEN = False
        Catch ex As Exception
            ' The original exception is kept as the inner exception. The Finally block runs before
            ' the new exception leaves the function.
            Throw New Exception("基FD023F4続01 " & ex.Message, ex)
        Finally
            If SW_OPEN = True Then
                SW.Close()
            End If
            ' When this call wrote no line and the file is empty, the file is deleted; lines that
            ' earlier calls appended to the same path are kept. If an error occurs after some lines were written,
            ' those lines stay and still count toward CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD023F4続01 = True
    End Function
    ''' <summary>
    ''' Same flow as 基FD023F4続01, but reads H131 to H140 for the chosen index from 様式23HF042N. It
    ''' writes a literal 0 where the first function writes the quoted H010 text.
    ''' </summary>
    Public Function 基FD023F4続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = String.Empty
        Dim wHCD As String
        Dim wOUTLINE As String = String.Empty

        Dim SW_OPEN As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        SQL += ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        SQL += ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        SQL += ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        SQL += ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        SQL += ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        SQL += ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        SQL += ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        SQL += ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        SQL += ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"
        SQL += " from 様式23HF042N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F4続02 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim SW As New StreamWriter(pPATH, True, enc)
        SW_OPEN = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim WNEN As Date = RS.Item("tb1_年度")
                    Dim W年度 As String = RS.Item("tb1_年度")
                    Dim W都道府県 As String = RS.Item("tb1_都道府県番号")
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim W保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, RS.Item("tb1_保険者番号")))).ToString("000")

                    Dim WCODE As String = p行.ToString("00")
                    '基データレコード(01)出力
                    wOUTLINE = ""
                    wOUTLINE &= Chr(34) & "3F8" & WCODE & WNEN.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & W保険者番号 & Chr(34)
                    ' The literal 0 keeps this record's field count equal to the first function's:
                    ' a key plus eleven values.
                    wOUTLINE &= "," & 0
                    wOUTLINE &= "," & RS.Item("tb1_H131")
                    wOUTLINE &= "," & RS.Item("tb1_H132")
                    wOUTLINE &= "," & RS.Item("tb1_H133")
                    wOUTLINE &= "," & RS.Item("tb1_H134")
                    wOUTLINE &= "," & RS.Item("tb1_H135")
                    wOUTLINE &= "," & RS.Item("tb1_H136")
                    wOUTLINE &= "," & RS.Item("tb1_H137")
                    wOUTLINE &= "," & RS.Item("tb1_H138")
                    wOUTLINE &= "," & RS.Item("tb1_H139")
                    wOUTLINE &= "," & RS.Item("tb1_H140")
                    SW.WriteLine(CNM_CUT(wOUTLINE))
                    OUTCNT += 1
                Loop
            End If
            SW.Close()
            SW_OPEN = False
        Catch ex As Exception
            Throw New Exception("基FD023F4続02 " & ex.Message, ex)
        Finally
            If SW_OPEN = True Then
                SW.Close()
            End If
            ' Same empty-file cleanup and CHKCNT update as in 基FD023F4続01, applied to this call's
            ' own OUTCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD023F4続02 = True
    End Function
    ''' <summary>
    ''' Writes the I-suffixed H091 to H100 columns of 様式23HF04N. It takes no index or row number,
    ''' and its record code is fixed at 09.
    ''' </summary>
    Public Function 基FD023F4続03(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = String.Empty
        Dim wHCD As String
        Dim wOUTLINE As String = String.Empty

        Dim SW_OPEN As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H091I As tb1_H091I"
        SQL += ",tb1.H092I As tb1_H092I"
        SQL += ",tb1.H093I As tb1_H093I"
        SQL += ",tb1.H094I As tb1_H094I"
        SQL += ",tb1.H095I As tb1_H095I"
        SQL += ",tb1.H096I As tb1_H096I"
        SQL += ",tb1.H097I As tb1_H097I"
        SQL += ",tb1.H098I As tb1_H098I"
        SQL += ",tb1.H099I As tb1_H099I"
        SQL += ",tb1.H100I As tb1_H100I"
        SQL += " from 様式23HF04N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F4続03 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim SW As New StreamWriter(pPATH, True, enc)
        SW_OPEN = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim WNEN As Date = RS.Item("tb1_年度")
                    Dim W年度 As String = RS.Item("tb1_年度")
                    Dim W都道府県 As String = RS.Item("tb1_都道府県番号")
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim W保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, RS.Item("tb1_保険者番号")))).ToString("000")

                    '基データレコード(01)出力
                    wOUTLINE = ""
                    ' The key uses the fixed code 09 in place of p行. Year 2023, prefecture 13 and
                    ' insurer 7 give "3F8092313007".
                    wOUTLINE &= Chr(34) & "3F809" & WNEN.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & W保険者番号 & Chr(34)
                    ' The literal 0 fills the second field, as in 基FD023F4続02, so all four record
                    ' kinds have the same field count.
                    wOUTLINE &= "," & 0
                    wOUTLINE &= "," & RS.Item("tb1_H091I")
                    wOUTLINE &= "," & RS.Item("tb1_H092I")
                    wOUTLINE &= "," & RS.Item("tb1_H093I")
                    wOUTLINE &= "," & RS.Item("tb1_H094I")
                    wOUTLINE &= "," & RS.Item("tb1_H095I")
                    wOUTLINE &= "," & RS.Item("tb1_H096I")
                    wOUTLINE &= "," & RS.Item("tb1_H097I")
                    wOUTLINE &= "," & RS.Item("tb1_H098I")
                    wOUTLINE &= "," & RS.Item("tb1_H099I")
                    wOUTLINE &= "," & RS.Item("tb1_H100I")
                    SW.WriteLine(CNM_CUT(wOUTLINE))
                    OUTCNT += 1
                Loop
            End If
            SW.Close()
            SW_OPEN = False
        Catch ex As Exception
            Throw New Exception("基FD023F4続03 " & ex.Message, ex)
        Finally
            If SW_OPEN = True Then
                SW.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD023F4続03 = True
    End Function
    ''' <summary>
    ''' Writes the I-suffixed H131 to H140 columns of 様式23HF042N, with the record code fixed at 10.
    ''' </summary>
    Public Function 基FD023F4続04(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = String.Empty
        Dim wHCD As String
        Dim wOUTLINE As String = String.Empty

        Dim SW_OPEN As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H131I As tb1_H131I"
        SQL += ",tb1.H132I As tb1_H132I"
        SQL += ",tb1.H133I As tb1_H133I"
        SQL += ",tb1.H134I As tb1_H134I"
        SQL += ",tb1.H135I As tb1_H135I"
        SQL += ",tb1.H136I As tb1_H136I"
        SQL += ",tb1.H137I As tb1_H137I"
        SQL += ",tb1.H138I As tb1_H138I"
        SQL += ",tb1.H139I As tb1_H139I"
        SQL += ",tb1.H140I As tb1_H140I"
        SQL += " from 様式23HF042N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD023F4続04 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim SW As New StreamWriter(pPATH, True, enc)
        SW_OPEN = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim WNEN As Date = RS.Item("tb1_年度")
                    Dim W年度 As String = RS.Item("tb1_年度")
                    Dim W都道府県 As String = RS.Item("tb1_都道府県番号")
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim W保険者番号 As String = Val(CStr(If(wHCD <> "", wHCD, RS.Item("tb1_保険者番号")))).ToString("000")

                    '基データレコード(01)出力
                    wOUTLINE = ""
                    ' With the fixed code 10, the same inputs give "3F8102313007". If a caller
                    ' passes p行 = 9 or 10 to the first two functions, their keys take the same
                    ' form as these.
                    wOUTLINE &= Chr(34) & "3F810" & WNEN.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & W保険者番号 & Chr(34)
                    wOUTLINE &= "," & 0
                    wOUTLINE &= "," & RS.Item("tb1_H131I")
                    wOUTLINE &= "," & RS.Item("tb1_H132I")
                    wOUTLINE &= "," & RS.Item("tb1_H133I")
                    wOUTLINE &= "," & RS.Item("tb1_H134I")
                    wOUTLINE &= "," & RS.Item("tb1_H135I")
                    wOUTLINE &= "," & RS.Item("tb1_H136I")
                    wOUTLINE &= "," & RS.Item("tb1_H137I")
                    wOUTLINE &= "," & RS.Item("tb1_H138I")
                    wOUTLINE &= "," & RS.Item("tb1_H139I")
                    wOUTLINE &= "," & RS.Item("tb1_H140I")
                    SW.WriteLine(CNM_CUT(wOUTLINE))
                    OUTCNT += 1
                Loop
            End If
            SW.Close()
            SW_OPEN = False
        Catch ex As Exception
            Throw New Exception("基FD023F4続04 " & ex.Message, ex)
        Finally
            If SW_OPEN = True Then
                SW.Close()
            End If
            ' Each function applies this rule on its own, so after a series of calls CHKCNT holds
            ' the total number of lines written by all of them.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD023F4続04 = True
    End Function
End Class
