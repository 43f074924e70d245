' Exports rows from several 様式22HF tables as comma-separated lines appended to a text file in code
' page 932, with one function per output record type. Each function selects one year, prefecture
' and insurer from its table and resolves the insurer code through Refer on 保険者マスタ. It then builds
' a quoted key followed by numeric fields, passes the line through CNM_CUT and writes it. All five
' functions share the class-level counters OUTCNT and CHKCNT. OUTCNT is reset at the start of each
' call and then added into CHKCNT, so CHKCNT totals the lines written over a sequence of calls.
Imports System.Text

Partial Public Class FPDCLASSck
#Region "基FD022F406"
    ''' <summary>
    ''' Appends one line for each row of 様式22HF43 matching the year, prefecture and insurer to
    ''' pPATH, and returns True when it finishes. On any failure it throws instead, so the False
    ''' assigned before the file is opened is never what a caller receives. Unlike the other four
    ''' functions, the row code comes from p行 and the selected columns from pINDX, so one method
    ''' serves several record layouts.
    ''' </summary>
    Function 基FD022F406(ByVal pPATH As String, pINDX As Integer, p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSQL As String = ""  'SQL文
        Dim Status As String = ""
        Dim strOUT As String = ""
        Dim bytBUF As Byte()
        Dim intLEN As Integer
        Dim FL As Boolean = False

        sSQL = "select "
        sSQL += " tb1.年度 As tb1_年度"
        sSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted to two digits and appended to each column name. For example, pINDX =
        ' 3 reads H19203, H19503 and H19803, each aliased to a fixed name so the loop below does
        ' not depend on the index.
        sSQL += ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        sSQL += ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        sSQL += ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        sSQL += " from 様式22HF43 As tb1 "
        ' The year is embedded as quoted text with single quotes doubled. Prefecture and insurer
        ' go through Val, which reads the leading number and yields 0 for non-numeric text, so
        ' they appear as bare numbers.
        sSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sSQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F406 = False
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened in append mode before the Try, so lines from earlier calls on the
        ' same path are kept. FL records that the writer is still open, so the Finally block
        ' closes it only when the normal Close was not reached.
        Dim sw As New System.IO.StreamWriter(pPATH, True, objEncoding)
        FL = True
        Try
            ' OUTCNT is class-level and counts only this call's lines; the Finally block relies on
            ' it to choose between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            dr = DBC.ExecuteSql2(sSQL)

            If dr.HasRows Then
                Do While dr.Read
                    ' The year column is converted to a Date, and its four-digit year supplies the
                    ' two-digit year in the key. A value that cannot convert raises an error and
                    ' ends the export, keeping the lines already written.
                    Dim YMD1 As Date = dr("tb1_年度")
                    Dim wYY1 As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    ' The insurer number is looked up in 保険者マスタ as HCD to get OLDHCD. A result of
                    ' "0" counts as no match, and an empty result falls back to the row's own
                    ' number. Val then pads the value to three digits: OLDHCD "45" gives "045",
                    ' and a "0" result with row number 7 gives "007". Four-digit values keep all
                    ' their digits.
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 <> "", 保険者番号, dr("tb1_保険者番号")))).ToString("000")

                    Dim 行 As String = p行.ToString("00")
                    strOUT = ""
                    ' The key is "2F4", the two-digit row, the two-digit year, the two-digit
                    ' prefecture and the three-digit insurer code, wrapped in double quotes. For
                    ' p行 = 6, year 2021, prefecture 13 and insurer code 012, the key is
                    ' "2F4062113012".
                    strOUT &= """" & String.Concat("2F4", 行, YMD1.ToString("yyyy").Substring(2, 2), Val(dr("tb1_都道府県番号")).ToString("00"), 保険者番号) & """"
                    ' Nine fields follow the key: the three selected values sit in the third,
                    ' sixth and ninth positions, with zeros everywhere else.
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H192")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H195")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H198")

                    ' Each line goes through CNM_CUT before it is written, and OUTCNT rises only
                    ' after the write returns.
                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered lines; clearing FL afterwards stops the Finally
            ' block from closing the writer a second time.
            sw.Close()
            FL = False
        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' the inner one. The Finally block still runs before this exception leaves, closing
            ' the file and updating the counters.
            Throw New Exception("基FD022F406 " & ex.Message, ex)
        Finally
            If FL Then
                sw.Close()
            End If
            ' When no record was written and the file is empty, it is deleted; lines appended to
            ' pPATH by earlier calls are kept. Otherwise the count is added to CHKCNT, even after a
            ' failure part-way through.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' dr stays Nothing when ExecuteSql2 itself fails, so the reader is disposed only if
            ' the query returned one.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基FD022F406 = True
    End Function
#End Region
#Region "基FD022F413"
    ''' <summary>
    ''' Follows the same flow as 基FD022F406 but reads 様式22HF4. It uses a fixed record code and the
    ''' ten consecutive columns H091I to H100I instead of an indexed triple.
    ''' </summary>
    Function 基FD022F413(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSQL As String = ""  'SQL文
        Dim Status As String = ""
        Dim strOUT As String = ""
        Dim bytBUF As Byte()
        Dim intLEN As Integer
        Dim FL As Boolean = False

        sSQL = "select "
        sSQL += " tb1.年度 As tb1_年度"
        sSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL += ",tb1.保険者番号 As tb1_保険者番号"
        sSQL += ",tb1.H091I As tb1_H091I"
        sSQL += ",tb1.H092I As tb1_H092I"
        sSQL += ",tb1.H093I As tb1_H093I"
        sSQL += ",tb1.H094I As tb1_H094I"
        sSQL += ",tb1.H095I As tb1_H095I"
        sSQL += ",tb1.H096I As tb1_H096I"
        sSQL += ",tb1.H097I As tb1_H097I"
        sSQL += ",tb1.H098I As tb1_H098I"
        sSQL += ",tb1.H099I As tb1_H099I"
        sSQL += ",tb1.H100I As tb1_H100I"
        sSQL += " from 様式22HF4 As tb1 "
        sSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sSQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F413 = False
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, objEncoding)
        FL = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(sSQL)

            If dr.HasRows Then
                Do While dr.Read
                    Dim YMD1 As Date = dr("tb1_年度")
                    Dim wYY1 As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 <> "", 保険者番号, dr("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' "25" sits where 基FD022F406 puts the two-digit row, so the key keeps the same
                    ' width. For example, year 2021, prefecture 13 and insurer 012 give
                    ' "2F4252113012".
                    strOUT &= """" & String.Concat("2F425", YMD1.ToString("yyyy").Substring(2, 2), Val(dr("tb1_都道府県番号")).ToString("00"), 保険者番号) & """"
                    ' A leading zero followed by the ten columns in order makes eleven fields
                    ' after the key.
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H091I")
                    strOUT &= "," & dr("tb1_H092I")
                    strOUT &= "," & dr("tb1_H093I")
                    strOUT &= "," & dr("tb1_H094I")
                    strOUT &= "," & dr("tb1_H095I")
                    strOUT &= "," & dr("tb1_H096I")
                    strOUT &= "," & dr("tb1_H097I")
                    strOUT &= "," & dr("tb1_H098I")
                    strOUT &= "," & dr("tb1_H099I")
                    strOUT &= "," & dr("tb1_H100I")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            FL = False
        Catch ex As Exception
            Throw New Exception("基FD022F413 " & ex.Message, ex)
        Finally
            If FL Then
                sw.Close()
            End If
            ' The cleanup matches 基FD022F406: an empty file is deleted only when neither this call
            ' nor an earlier one wrote to it.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基FD022F413 = True
    End Function
#End Region
#Region "基FD022F414"
    ''' <summary>
    ''' Follows the same flow but reads 様式22HF42, with code "2F426" and the columns H112I, H115I and
    ''' H118I. It uses the zero-padded nine-field layout of 基FD022F406.
    ''' </summary>
    Function 基FD022F414(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSQL As String = ""  'SQL文
        Dim Status As String = ""
        Dim strOUT As String = ""
        Dim bytBUF As Byte()
        Dim intLEN As Integer
        Dim FL As Boolean = False

        sSQL = "select "
        sSQL += " tb1.年度 As tb1_年度"
        sSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL += ",tb1.保険者番号 As tb1_保険者番号"
        sSQL += ",tb1.H112I As tb1_H112I"
        sSQL += ",tb1.H115I As tb1_H115I"
        sSQL += ",tb1.H118I As tb1_H118I"
        sSQL += " from 様式22HF42 As tb1 "
        sSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sSQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F414 = False
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, objEncoding)
        FL = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(sSQL)

            If dr.HasRows Then
                Do While dr.Read
                    Dim YMD1 As Date = dr("tb1_年度")
                    Dim wYY1 As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 <> "", 保険者番号, dr("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    strOUT &= """" & String.Concat("2F426", YMD1.ToString("yyyy").Substring(2, 2), Val(dr("tb1_都道府県番号")).ToString("00"), 保険者番号) & """"
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H112I")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H115I")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H118I")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            FL = False
        Catch ex As Exception
            Throw New Exception("基FD022F414 " & ex.Message, ex)
        Finally
            If FL Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基FD022F414 = True
    End Function
#End Region
#Region "基FD022F415"
    ''' <summary>
    ''' Follows the same flow against 様式22HF43, the table 基FD022F406 reads, but with the fixed
    ''' columns H172I, H175I and H178I and code "2F427". The output uses the same nine-field layout.
    ''' </summary>
    Function 基FD022F415(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSQL As String = ""  'SQL文
        Dim Status As String = ""
        Dim strOUT As String = ""
        Dim bytBUF As Byte()
        Dim intLEN As Integer
        Dim FL As Boolean = False

        sSQL = "select "
        sSQL += " tb1.年度 As tb1_年度"
        sSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL += ",tb1.保険者番号 As tb1_保険者番号"
        sSQL += ",tb1.H172I As tb1_H172I"
        sSQL += ",tb1.H175I As tb1_H175I"
        sSQL += ",tb1.H178I As tb1_H178I"
        sSQL += " from 様式22HF43 As tb1 "
        sSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sSQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F415 = False
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, objEncoding)
        FL = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(sSQL)

            If dr.HasRows Then
                Do While dr.Read
                    Dim YMD1 As Date = dr("tb1_年度")
                    Dim wYY1 As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 <> "", 保険者番号, dr("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' This key differs from 基FD022F414's only in the digit pair "27". Lines from
                    ' the two functions can therefore be told apart when both append to the same
                    ' path.
                    strOUT &= """" & String.Concat("2F427", YMD1.ToString("yyyy").Substring(2, 2), Val(dr("tb1_都道府県番号")).ToString("00"), 保険者番号) & """"
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H172I")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H175I")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H178I")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            FL = False
        Catch ex As Exception
            Throw New Exception("基FD022F415 " & ex.Message, ex)
        Finally
            If FL Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基FD022F415 = True
    End Function
#End Region
#Region "基FD022F416"
    ''' <summary>
    ''' Follows the same flow against 様式22HF42, the table 基FD022F414 reads, with code "2F428". It
    ''' writes the ten columns H131I to H140I in the eleven-field layout of 基FD022F413.
    ''' </summary>
    Function 基FD022F416(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSQL As String = ""  'SQL文
        Dim Status As String = ""
        Dim strOUT As String = ""
        Dim bytBUF As Byte()
        Dim intLEN As Integer
        Dim FL As Boolean = False

        sSQL = "select "
        sSQL += " tb1.年度 As tb1_年度"
        sSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        sSQL += ",tb1.保険者番号 As tb1_保険者番号"
        sSQL += ",tb1.H131I As tb1_H131I"
        sSQL += ",tb1.H132I As tb1_H132I"
        sSQL += ",tb1.H133I As tb1_H133I"
        sSQL += ",tb1.H134I As tb1_H134I"
        sSQL += ",tb1.H135I As tb1_H135I"
        sSQL += ",tb1.H136I As tb1_H136I"
        sSQL += ",tb1.H137I As tb1_H137I"
        sSQL += ",tb1.H138I As tb1_H138I"
        sSQL += ",tb1.H139I As tb1_H139I"
        sSQL += ",tb1.H140I As tb1_H140I"
        sSQL += " from 様式22HF42 As tb1 "
        sSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        sSQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD022F416 = False
        Dim objEncoding As Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, objEncoding)
        FL = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(sSQL)

            If dr.HasRows Then
                Do While dr.Read
                    Dim YMD1 As Date = dr("tb1_年度")
                    Dim wYY1 As String = dr("tb1_年度")
                    Dim 都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    保険者番号 = Val(CStr(If(保険者番号 <> "", 保険者番号, dr("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' With no row parameter the record code is fixed, so every line this function
                    ' appends starts with "2F428" followed by the year, prefecture and insurer
                    ' digits.
                    strOUT &= """" & String.Concat("2F428", YMD1.ToString("yyyy").Substring(2, 2), Val(dr("tb1_都道府県番号")).ToString("00"), 保険者番号) & """"
                    strOUT &= "," & 0
                    strOUT &= "," & dr("tb1_H131I")
                    strOUT &= "," & dr("tb1_H132I")
                    strOUT &= "," & dr("tb1_H133I")
                    strOUT &= "," & dr("tb1_H134I")
                    strOUT &= "," & dr("tb1_H135I")
                    strOUT &= "," & dr("tb1_H136I")
                    strOUT &= "," & dr("tb1_H137I")
                    strOUT &= "," & dr("tb1_H138I")
                    strOUT &= "," & dr("tb1_H139I")
                    strOUT &= "," & dr("tb1_H140I")

                    sw.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            FL = False
        Catch ex As Exception
            Throw New Exception("基FD022F416 " & ex.Message, ex)
        Finally
            If FL Then
                sw.Close()
            End If
            ' CHKCNT grows by this call's count here as in the other functions. A caller reading
            ' it after a run of exports therefore sees the total number of lines written across
            ' them.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
        基FD022F416 = True
    End Function
#End Region
End Class
