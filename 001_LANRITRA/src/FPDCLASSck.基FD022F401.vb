' Exports rows from the 様式22HF4, 様式22HF42 and 様式22HF43 tables as CSV lines appended to a
' caller-given path, with one function per record layout. Each function queries one year,
' prefecture and insurer, choosing column names that end in the two-digit pINDX, and reads the
' rows through DBC.ExecuteSql2. It writes each row as a quoted key followed by comma-separated
' values, encoded in code page 932. Two class-level counters are shared: OUTCNT is reset and
' counted per call, then added into CHKCNT, unless the call wrote nothing to a file that is still
' empty, in which case the file is deleted. Option Strict Off lets the reader's Object values
' convert implicitly to DateTime and String.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FPDCLASSck

#Region "処理月数詳細情報取得サブルーチン"
    ''' <summary>
    ''' Appends one CSV line per 様式22HF4 row matching year, prefecture and insurer to pPATH. It
    ''' throws a wrapped exception on failure. When nothing is written and the file at pPATH is
    ''' empty, it is deleted.
    ''' </summary>
    Public Function 基FD022F401(ByVal pPATH As String, pINDX As Integer, p行 As Integer,
               ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' The reader is declared outside Try so the Finally block can dispose it whether or not
        ' the query ran.
        Dim dbRD As Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strOUT As String = ""
        ' This is True only while wFile is open and the normal path has not closed it yet, so the
        ' Finally block closes the writer only after an exception.
        Dim WW_END1 As Boolean = False

        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set by a two-digit suffix: pINDX=3 reads H01003 and aliases it
        ' tb1_H010, so the row-building code below uses the same alias for any index. An index of
        ' 100 or more gives a three-digit suffix.
        strSQL += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL += ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        strSQL += ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        strSQL += ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        strSQL += ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        strSQL += ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        strSQL += ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        strSQL += ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        strSQL += ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        strSQL += ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        strSQL += ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        strSQL += " from 様式22HF4 As tb1 "
        ' The year is embedded as a quoted literal with its apostrophes doubled. The prefecture
        ' and insurer numbers go through Val, so "013" becomes 13, and text with no leading digits
        ' becomes 0.
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                          "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                          "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F401 = False
        ' Code page 932 is the Japanese Shift_JIS encoding. The writer opens pPATH in append mode
        ' and creates the file if it is absent.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFile As New System.IO.StreamWriter(pPATH, True, enc)
        WW_END1 = True
        Try
            ' This is reset inside Try, so a failing query leaves it at 0 and the Finally block
            ' deletes pPATH when it is empty.
            OUTCNT = 0
            dbRD = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped, nothing is written and OUTCNT stays 0, which lets
            ' the Finally block remove an empty file.
            If dbRD.HasRows = True Then
                Do Until dbRD.Read = False

                    ' Under Option Strict Off, the 年度 value is converted to DateTime here. A value
                    ' that cannot convert throws, and the Catch block wraps that exception.
                    Dim w被ニュウゲツ As DateTime = dbRD("tb1_年度")
                    Dim w被年度 As String = dbRD("tb1_年度")
                    Dim w被都道府県番号 As String = dbRD("tb1_都道府県番号")
                    ' Refer is asked for OLDHCD from 保険者マスタ where HCD equals this row's insurer
                    ' number. A result of "0" is treated as no value.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbRD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' The old code is used when present, otherwise the row's own number. Either
                    ' one is reduced by Val and padded to three digits, so 7 gives "007", while
                    ' 1234 stays "1234" and makes the key longer.
                    Dim w保険者番号_3桁 As String = Val(If(wOLDHCD <> "", wOLDHCD, dbRD("tb1_保険者番号"))).ToString("000")

                    ' p行 is padded to two digits, so 5 gives "05". A value of 100 or more widens
                    ' the key.
                    Dim w_行 As String = p行.ToString("00")

                    strOUT = ""
                    ' The key is "2F4", then two-digit p行, the last two digits of the year, the
                    ' two-digit prefecture and the three-digit insurer, all inside quotes. For
                    ' example, p行=5, year 2023, prefecture 13 and insurer 7 give "2F4052313007".
                    strOUT &= """" & "2F4" & w_行 & w被ニュウゲツ.ToString("yyyy").Substring(2, 2) & Val(dbRD("tb1_都道府県番号")).ToString("00") & w保険者番号_3桁 & """"

                    ' Only this text field is quoted, with its inner quotes doubled as CSV
                    ' requires. The ten numeric columns follow unquoted, giving eleven values
                    ' after the key.
                    strOUT &= ",""" & dbRD("tb1_H010").ToString().Replace("""", """""") & """"
                    strOUT &= "," & dbRD("tb1_H091")
                    strOUT &= "," & dbRD("tb1_H092")
                    strOUT &= "," & dbRD("tb1_H093")
                    strOUT &= "," & dbRD("tb1_H094")
                    strOUT &= "," & dbRD("tb1_H095")
                    strOUT &= "," & dbRD("tb1_H096")
                    strOUT &= "," & dbRD("tb1_H097")
                    strOUT &= "," & dbRD("tb1_H098")
                    strOUT &= "," & dbRD("tb1_H099")
                    strOUT &= "," & dbRD("tb1_H100")

                    ' Each finished line passes through CNM_CUT before it is written. OUTCNT
                    ' counts the lines for the Finally block.
                    wFile.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            wFile.Close()
            WW_END1 = False
            ' Jumping to exitPROC leaves the Try block, so Finally runs first, and the function
            ' then returns True.
            GoTo exitPROC

        Catch ex As Exception
            ' Any failure is rethrown with the method name prefixed and the original exception
            ' kept as the inner exception. Callers therefore see an exception rather than a False
            ' result.
            Throw New Exception("基FD022F401 " + ex.Message, ex)
        Finally
            If WW_END1 = True Then
                ' This runs only when an exception left the writer open. Closing it flushes any
                ' lines already written before the file size is checked below.
                wFile.Close()
            End If
            ' The file was opened for append, so on zero rows it is deleted only when empty,
            ' keeping any lines an earlier call put at the same path.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso (New System.IO.FileInfo(pPATH)).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Otherwise this call's line count is added to CHKCNT, the running total shared
                ' across calls.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been handled, on both the success
            ' path and the failure path.
            If dbRD IsNot Nothing Then
                dbRD.Dispose()
            End If
        End Try
exitPROC:
        基FD022F401 = True
        Exit Function

    End Function
#End Region
#Region "処理月数詳細情報取得サブルーチン"
    ''' <summary>
    ''' Follows the same flow as 基FD022F401 but reads H112, H115 and H118 from 様式22HF42. It writes
    ''' nine values after the key: zeros in the first two places of each group of three, and the
    ''' read values in the third, sixth and ninth places.
    ''' </summary>
    Public Function 基FD022F402(ByVal pPATH As String, pINDX As Integer, p行 As Integer,
           ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbRD As Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strOUT As String = ""
        Dim WW_END1 As Boolean = False

        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"
        strSQL += ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        strSQL += ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"
        strSQL += " from 様式22HF42 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                          "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                          "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F402 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFile As New System.IO.StreamWriter(pPATH, True, enc)
        WW_END1 = True
        Try
            ' The counter starts from zero for each call, while CHKCNT keeps the total from
            ' earlier calls.
            OUTCNT = 0
            dbRD = DBC.ExecuteSql2(strSQL)
            If dbRD.HasRows = True Then
                Do Until dbRD.Read = False

                    Dim w被ニュウゲツ As DateTime = dbRD("tb1_年度")
                    Dim w被年度 As String = dbRD("tb1_年度")
                    Dim w被都道府県番号 As String = dbRD("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbRD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号_3桁 As String = Val(If(wOLDHCD <> "", wOLDHCD, dbRD("tb1_保険者番号"))).ToString("000")

                    Dim w_行 As String = p行.ToString("00")

                    strOUT = ""
                    strOUT &= """" & "2F4" & w_行 & w被ニュウゲツ.ToString("yyyy").Substring(2, 2) & Val(dbRD("tb1_都道府県番号")).ToString("00") & w保険者番号_3桁 & """"


                    ' Fixed zeros fill the positions of columns this layout does not read. A row
                    ' with H112=4, H115=5 and H118=6 gives ,0,0,4,0,0,5,0,0,6 after the key.
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H112")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H115")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H118")
                    ' The line count here decides whether the Finally block keeps the file and
                    ' adds to CHKCNT.
                    wFile.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            wFile.Close()
            WW_END1 = False
            GoTo exitPROC

        Catch ex As Exception
            Throw New Exception("基FD022F402 " + ex.Message, ex)
        Finally
            If WW_END1 = True Then
                wFile.Close()
            End If
            ' A file that this call left empty is removed. Otherwise its count is added to CHKCNT,
            ' exactly as in 基FD022F401.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbRD IsNot Nothing Then
                dbRD.Dispose()
            End If
        End Try
exitPROC:
        基FD022F402 = True
        Exit Function

    End Function
#End Region
#Region "処理月数詳細情報取得サブルーチン"
    ''' <summary>
    ''' Mirrors 基FD022F402 with the same nine-value layout, but reads H172, H175 and H178 from
    ''' 様式22HF43 instead of 様式22HF42.
    ''' </summary>
    Public Function 基FD022F403(ByVal pPATH As String, pINDX As Integer, p行 As Integer,
        ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbRD As Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strOUT As String = ""
        Dim WW_END1 As Boolean = False

        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"
        strSQL += ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"
        strSQL += ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"
        strSQL += " from 様式22HF43 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                          "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                          "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F403 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFile As New System.IO.StreamWriter(pPATH, True, enc)
        WW_END1 = True
        Try
            OUTCNT = 0
            dbRD = DBC.ExecuteSql2(strSQL)
            If dbRD.HasRows = True Then
                Do Until dbRD.Read = False

                    ' As in the other functions, the year value must convert to DateTime, or the
                    ' row fails and the whole call throws.
                    Dim w被ニュウゲツ As DateTime = dbRD("tb1_年度")
                    Dim w被年度 As String = dbRD("tb1_年度")
                    Dim w被都道府県番号 As String = dbRD("tb1_都道府県番号")
                    ' One Refer lookup is made per row, so each row of the result costs an extra
                    ' query for its insurer's old code.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbRD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号_3桁 As String = Val(If(wOLDHCD <> "", wOLDHCD, dbRD("tb1_保険者番号"))).ToString("000")

                    Dim w_行 As String = p行.ToString("00")

                    strOUT = ""
                    strOUT &= """" & "2F4" & w_行 & w被ニュウゲツ.ToString("yyyy").Substring(2, 2) & Val(dbRD("tb1_都道府県番号")).ToString("00") & w保険者番号_3桁 & """"


                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    ' Read values sit in the third, sixth and ninth positions, with zeros
                    ' elsewhere, so lines from 基FD022F402 and this function have the same shape.
                    strOUT &= "," & dbRD("tb1_H172")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H175")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H178")
                    wFile.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            wFile.Close()
            WW_END1 = False
            GoTo exitPROC

        Catch ex As Exception
            ' The method name in the message tells which layout failed when several of these
            ' functions write to the same path.
            Throw New Exception("基FD022F403 " + ex.Message, ex)
        Finally
            If WW_END1 = True Then
                wFile.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbRD IsNot Nothing Then
                dbRD.Dispose()
            End If
        End Try
exitPROC:
        基FD022F403 = True
        Exit Function

    End Function
#End Region
#Region "処理月数詳細情報取得サブルーチン"
    ''' <summary>
    ''' Reads the ten columns H131 to H140 from 様式22HF42. It writes a leading zero followed by those
    ''' ten values, which gives eleven values after the key, the same count as 基FD022F401.
    ''' </summary>
    Public Function 基FD022F404(ByVal pPATH As String, pINDX As Integer, p行 As Integer,
           ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbRD As Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strOUT As String = ""
        Dim WW_END1 As Boolean = False

        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        strSQL += ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        strSQL += ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        strSQL += ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        strSQL += ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        strSQL += ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        strSQL += ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        strSQL += ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        strSQL += ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        strSQL += ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"
        strSQL += " from 様式22HF42 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                          "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                          "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F404 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFile As New System.IO.StreamWriter(pPATH, True, enc)
        WW_END1 = True
        Try
            OUTCNT = 0
            dbRD = DBC.ExecuteSql2(strSQL)
            If dbRD.HasRows = True Then
                Do Until dbRD.Read = False

                    Dim w被ニュウゲツ As DateTime = dbRD("tb1_年度")
                    Dim w被年度 As String = dbRD("tb1_年度")
                    Dim w被都道府県番号 As String = dbRD("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbRD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号_3桁 As String = Val(If(wOLDHCD <> "", wOLDHCD, dbRD("tb1_保険者番号"))).ToString("000")

                    Dim w_行 As String = p行.ToString("00")

                    strOUT = ""
                    strOUT &= """" & "2F4" & w_行 & w被ニュウゲツ.ToString("yyyy").Substring(2, 2) & Val(dbRD("tb1_都道府県番号")).ToString("00") & w保険者番号_3桁 & """"


                    ' This zero sits where 基FD022F401 puts its quoted text field, which keeps the
                    ' column count at eleven.
                    strOUT &= "," & 0

                    ' These ten values are written unquoted in the order of their column names, so
                    ' each one keeps the position of the matching column in the query.
                    strOUT &= "," & dbRD("tb1_H131")
                    strOUT &= "," & dbRD("tb1_H132")
                    strOUT &= "," & dbRD("tb1_H133")
                    strOUT &= "," & dbRD("tb1_H134")
                    strOUT &= "," & dbRD("tb1_H135")
                    strOUT &= "," & dbRD("tb1_H136")
                    strOUT &= "," & dbRD("tb1_H137")
                    strOUT &= "," & dbRD("tb1_H138")
                    strOUT &= "," & dbRD("tb1_H139")
                    strOUT &= "," & dbRD("tb1_H140")


                    wFile.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            wFile.Close()
            WW_END1 = False
            ' As in the other functions, the close above and clearing WW_END1 happen before the
            ' jump, so the Finally block does not close the writer a second time.
            GoTo exitPROC

        Catch ex As Exception
            Throw New Exception("基FD022F404 " + ex.Message, ex)
        Finally
            If WW_END1 = True Then
                wFile.Close()
            End If
            ' With zero rows and an empty file, the file is deleted; with zero rows and earlier
            ' content, zero is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbRD IsNot Nothing Then
                dbRD.Dispose()
            End If
        End Try
exitPROC:
        基FD022F404 = True
        Exit Function

    End Function
#End Region
#Region "処理月数詳細情報取得サブルーチン"
    ''' <summary>
    ''' Uses the same nine-value layout as 基FD022F402, reading H152, H155 and H158 from 様式22HF42.
    ''' </summary>
    Public Function 基FD022F405(ByVal pPATH As String, pINDX As Integer, p行 As Integer,
           ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dbRD As Odbc.OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim strOUT As String = ""
        Dim WW_END1 As Boolean = False

        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"
        strSQL += ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"
        strSQL += ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"
        strSQL += " from 様式22HF42 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                          "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                          "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F405 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim wFile As New System.IO.StreamWriter(pPATH, True, enc)
        WW_END1 = True
        Try
            OUTCNT = 0
            dbRD = DBC.ExecuteSql2(strSQL)
            If dbRD.HasRows = True Then
                Do Until dbRD.Read = False

                    Dim w被ニュウゲツ As DateTime = dbRD("tb1_年度")
                    Dim w被年度 As String = dbRD("tb1_年度")
                    Dim w被都道府県番号 As String = dbRD("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dbRD("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' Val turns an old code such as "045" into 45 before padding it back to "045".
                    ' A non-numeric code becomes 0 and gives "000".
                    Dim w保険者番号_3桁 As String = Val(If(wOLDHCD <> "", wOLDHCD, dbRD("tb1_保険者番号"))).ToString("000")

                    Dim w_行 As String = p行.ToString("00")

                    strOUT = ""
                    strOUT &= """" & "2F4" & w_行 & w被ニュウゲツ.ToString("yyyy").Substring(2, 2) & Val(dbRD("tb1_都道府県番号")).ToString("00") & w保険者番号_3桁 & """"


                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    ' The three read values land in the third, sixth and ninth positions, between
                    ' pairs of zeros.
                    strOUT &= "," & dbRD("tb1_H152")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H155")
                    strOUT &= "," & 0
                    strOUT &= "," & 0
                    strOUT &= "," & dbRD("tb1_H158")

                    wFile.WriteLine(CNM_CUT(strOUT))
                    OUTCNT += 1
                Loop
            End If
            wFile.Close()
            WW_END1 = False
            GoTo exitPROC

        Catch ex As Exception
            ' The wrapped exception is raised after the Finally block has closed the file, deleted
            ' it if empty, and disposed the reader.
            Throw New Exception("基FD022F405 " + ex.Message, ex)
        Finally
            If WW_END1 = True Then
                wFile.Close()
            End If
            ' This check uses the same rule as the other functions, so a run in which every
            ' function finds no rows leaves no empty file behind.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dbRD IsNot Nothing Then
                dbRD.Dispose()
            End If
        End Try
exitPROC:
        基FD022F405 = True
        Exit Function

    End Function
#End Region
End Class
