' Exports rows of the 様式23H0 table as comma-separated lines appended to a text file in code page
' 932, with one method for each record code from 02306 to 02310. Each method builds a query for
' one 年度, 都道府県番号 and 保険者番号 and reads it through DBC.ExecuteSql2. It writes one line per row
' through CNM_CUT: a quoted key followed by that record's fixed set of columns. 02306 and 02308
' write seven columns each, 02307 and 02309 write the remaining three columns interleaved with
' zeros, and 02310 writes three input flags. Every method resets the shared counter OUTCNT and
' afterwards either adds it to CHKCNT or removes an empty output file. Option Strict Off is
' required because the reader's values are converted and added through late binding.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

#Region "MAIN"
    ''' <summary>
    ''' Returns True whenever it finishes without throwing, so callers never receive False. A
    ''' failure inside the Try reaches them as an exception whose message starts with the method
    ''' name.
    ''' </summary>
    Public Function 基FD02306(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strOUT As String = ""
        Dim FileOpenf As Boolean = False
        Dim ret As Boolean = False

        strSql = "select "
        strSql += " tb1.年度 As tb1_年度"
        strSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSql += ",tb1.保険者番号 As tb1_保険者番号"
        strSql += ",tb1.H091 As tb1_H091"
        strSql += ",tb1.H092 As tb1_H092"
        strSql += ",tb1.H094 As tb1_H094"
        strSql += ",tb1.H095 As tb1_H095"
        strSql += ",tb1.H097 As tb1_H097"
        strSql += ",tb1.H098 As tb1_H098"
        strSql += ",tb1.H100 As tb1_H100"
        strSql += " from 様式23H0 As tb1 "
        ' The year is quoted with single quotes doubled. The prefecture and insurer numbers pass
        ' through Val, so text such as "12a" becomes 12 and non-numeric text becomes 0, which then
        ' matches only rows stored with 0.
        strSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        ' Code page 932 is the Japanese Shift_JIS code page. With append set to True, lines are
        ' added to any existing file at pPATH, so several methods can write to one path in turn.
        ' The writer is created before the Try, so an error while opening the file is not wrapped
        ' with the method name.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        FileOpenf = True

        Try

            ' OUTCNT is a shared field that counts only this call's lines. It is zeroed here so
            ' the Finally block can tell whether this call wrote anything.
            OUTCNT = 0

            ' HasRows guards the loop, so an empty result writes nothing and leaves OUTCNT at 0.
            cn = DBC.ExecuteSql2(strSql)

            If cn.HasRows Then
                While cn.Read
                    ' The year value is converted to Date through late binding. Only its
                    ' four-digit year is used below, cut to the last two digits, so 2023 becomes
                    ' "23".
                    Dim wk年度 As Date = cn("tb1_年度")
                    Dim wk年度S As String = cn("tb1_年度")
                    Dim wk都道府県番号 As String = cn("tb1_都道府県番号")
                    ' The insurer number is looked up in 保険者マスタ for an OLDHCD value. An empty
                    ' result and "0" both mean there is no old code, and then the row's own 保険者番号
                    ' is used.
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    ' Val followed by ToString("000") pads to three digits: an old code "7" gives
                    ' "007", and row number 45 with no old code gives "045". A value above 999
                    ' keeps all its digits, which makes the key longer.
                    Dim w都道府県P2 As String = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, cn("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' Key example: record 02306, year 2023, prefecture 1 and insurer text "045"
                    ' give the quoted field "023062301045". That is the record code, a two-digit
                    ' year, a two-digit prefecture and a three-digit insurer.
                    strOUT += """02306" & wk年度.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & w都道府県P2 & """"
                    strOUT += "," & cn("tb1_H091")
                    strOUT += "," & cn("tb1_H092")
                    strOUT += "," & cn("tb1_H094")
                    strOUT += "," & cn("tb1_H095")
                    strOUT += "," & cn("tb1_H097")
                    strOUT += "," & cn("tb1_H098")
                    strOUT += "," & cn("tb1_H100")

                    ' OUTCNT is incremented after each write, so it equals the number of lines
                    ' this call appended.
                    sw.WriteLine(CNM_CUT(strOUT)) '書込み"
                    OUTCNT += 1
                End While
            End If

            ' Closing inside the Try and then clearing FileOpenf keeps the Finally block from
            ' closing the writer a second time. On an exception the flag stays True, and Finally
            ' closes the writer instead.
            sw.Close()
            FileOpenf = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the method name in the
            ' message identifies which record type failed.
            Throw New Exception("基FD02306 " & ex.Message, ex)
        Finally
            If FileOpenf = True Then
                sw.Close()
            End If
            ' When no record was written, the file is deleted only while it is still empty, so lines
            ' that earlier calls appended to the same path are kept. Otherwise this call's count is
            ' added to CHKCNT, and that happens even when an exception stopped the loop partway.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and possibly deleted. It
            ' is still Nothing if ExecuteSql2 threw.
            If cn IsNot Nothing Then cn.Dispose()
        End Try

        ret = True
        Return ret
    End Function
    ''' <summary>
    ''' Writes record 02307 from the same rows as 基FD02306, using the three columns H093, H096 and
    ''' H099 that 基FD02306 does not write.
    ''' </summary>
    Public Function 基FD02307(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strOUT As String = ""
        Dim FileOpenf As Boolean = False
        Dim ret As Boolean = False

        strSql = "select "
        strSql += " tb1.年度 As tb1_年度"
        strSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSql += ",tb1.保険者番号 As tb1_保険者番号"
        strSql += ",tb1.H093 As tb1_H093"
        strSql += ",tb1.H096 As tb1_H096"
        strSql += ",tb1.H099 As tb1_H099"
        strSql += " from 様式23H0 As tb1 "
        strSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        FileOpenf = True

        Try

            OUTCNT = 0

            cn = DBC.ExecuteSql2(strSql)

            If cn.HasRows Then
                While cn.Read
                    Dim wk年度 As Date = cn("tb1_年度")
                    Dim wk年度S As String = cn("tb1_年度")
                    Dim wk都道府県番号 As String = cn("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    Dim w都道府県P2 As String = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, cn("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    strOUT += """02307" & wk年度.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & w都道府県P2 & """"
                    ' Each of the three columns is preceded by a literal 0. The result is six
                    ' value fields in the order "0,H093,0,H096,0,H099".
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_H093")
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_H096")
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_H099")

                    sw.WriteLine(CNM_CUT(strOUT)) '書込み"
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            FileOpenf = False

        Catch ex As Exception
            Throw New Exception("基FD02307 " & ex.Message, ex)
        Finally
            If FileOpenf = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If cn IsNot Nothing Then cn.Dispose()
        End Try

        ret = True
        Return ret
    End Function
    ''' <summary>
    ''' Writes record 02308 with seven A-series columns of 様式23H0, using the same key and file
    ''' handling as 基FD02306.
    ''' </summary>
    Public Function 基FD02308(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strOUT As String = ""
        Dim FileOpenf As Boolean = False
        Dim ret As Boolean = False

        strSql = "select "
        strSql += " tb1.年度 As tb1_年度"
        strSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSql += ",tb1.保険者番号 As tb1_保険者番号"
        strSql += ",tb1.A111 As tb1_A111"
        strSql += ",tb1.A112 As tb1_A112"
        strSql += ",tb1.A114 As tb1_A114"
        strSql += ",tb1.A115 As tb1_A115"
        strSql += ",tb1.A117 As tb1_A117"
        strSql += ",tb1.A118 As tb1_A118"
        strSql += ",tb1.A120 As tb1_A120"
        strSql += " from 様式23H0 As tb1 "
        strSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        FileOpenf = True

        Try

            OUTCNT = 0

            cn = DBC.ExecuteSql2(strSql)

            If cn.HasRows Then
                While cn.Read
                    Dim wk年度 As Date = cn("tb1_年度")
                    Dim wk年度S As String = cn("tb1_年度")
                    Dim wk都道府県番号 As String = cn("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    Dim w都道府県P2 As String = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, cn("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    ' Only the record code differs from the key in 基FD02306. Lines produced from
                    ' the same row for different records therefore share everything after the
                    ' five-character code.
                    strOUT += """02308" & wk年度.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & w都道府県P2 & """"
                    strOUT += "," & cn("tb1_A111")
                    strOUT += "," & cn("tb1_A112")
                    strOUT += "," & cn("tb1_A114")
                    strOUT += "," & cn("tb1_A115")
                    strOUT += "," & cn("tb1_A117")
                    strOUT += "," & cn("tb1_A118")
                    strOUT += "," & cn("tb1_A120")

                    sw.WriteLine(CNM_CUT(strOUT)) '書込み"
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            FileOpenf = False

        Catch ex As Exception
            Throw New Exception("基FD02308 " & ex.Message, ex)
        Finally
            If FileOpenf = True Then
                sw.Close()
            End If
            ' The writer is already closed at this point, so every buffered line has reached the
            ' disk before FileInfo reads the file length.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If cn IsNot Nothing Then cn.Dispose()
        End Try

        ret = True
        Return ret
    End Function
    ''' <summary>
    ''' Writes record 02309 with columns A113, A116 and A119, which 基FD02308 does not write. Each is
    ''' preceded by a literal 0, as in 基FD02307.
    ''' </summary>
    Public Function 基FD02309(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strOUT As String = ""
        Dim FileOpenf As Boolean = False
        Dim ret As Boolean = False

        strSql = "select "
        strSql += " tb1.年度 As tb1_年度"
        strSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSql += ",tb1.保険者番号 As tb1_保険者番号"
        strSql += ",tb1.A113 As tb1_A113"
        strSql += ",tb1.A116 As tb1_A116"
        strSql += ",tb1.A119 As tb1_A119"
        strSql += " from 様式23H0 As tb1 "
        strSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        FileOpenf = True

        Try

            OUTCNT = 0

            cn = DBC.ExecuteSql2(strSql)

            If cn.HasRows Then
                While cn.Read
                    Dim wk年度 As Date = cn("tb1_年度")
                    Dim wk年度S As String = cn("tb1_年度")
                    Dim wk都道府県番号 As String = cn("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    Dim w都道府県P2 As String = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, cn("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    strOUT += """02309" & wk年度.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & w都道府県P2 & """"
                    ' These zeros take the positions of A111, A114 and A117 in the alternating
                    ' field order.
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_A113")
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_A116")
                    strOUT += "," & 0
                    strOUT += "," & cn("tb1_A119")

                    sw.WriteLine(CNM_CUT(strOUT)) '書込み"
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            FileOpenf = False

        Catch ex As Exception
            Throw New Exception("基FD02309 " & ex.Message, ex)
        Finally
            If FileOpenf = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If cn IsNot Nothing Then cn.Dispose()
        End Try

        ret = True
        Return ret
    End Function
    ''' <summary>
    ''' Writes record 02310 with the three input flag columns of each matching row.
    ''' </summary>
    Public Function 基FD02310(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim cn As Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strOUT As String = ""
        Dim FileOpenf As Boolean = False
        Dim ret As Boolean = False

        strSql = "select "
        strSql += " tb1.年度 As tb1_年度"
        strSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSql += ",tb1.保険者番号 As tb1_保険者番号"
        strSql += ",tb1.入力フラグ As tb1_入力フラグ"
        strSql += ",tb1.入力フラグ２ As tb1_入力フラグ２"
        strSql += ",tb1.入力フラグ３ As tb1_入力フラグ３"
        strSql += " from 様式23H0 As tb1 "
        strSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" &
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" &
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)
        FileOpenf = True

        Try

            OUTCNT = 0

            cn = DBC.ExecuteSql2(strSql)

            If cn.HasRows Then
                While cn.Read
                    Dim wk年度 As Date = cn("tb1_年度")
                    Dim wk年度S As String = cn("tb1_年度")
                    Dim wk都道府県番号 As String = cn("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & cn("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    Dim w都道府県P2 As String = Val(CStr(If(wk保険者番号 <> "", wk保険者番号, cn("tb1_保険者番号")))).ToString("000")

                    strOUT = ""
                    strOUT += """02310" & wk年度.ToString("yyyy").Substring(2, 2) & Val(cn("tb1_都道府県番号")).ToString("00") & w都道府県P2 & """"
                    ' Adding 0 under Option Strict Off sends each flag through late-bound numeric
                    ' addition before concatenation. A numeric string such as "1" is therefore
                    ' written as the number 1.
                    strOUT += "," & (cn("tb1_入力フラグ") + 0)
                    strOUT += "," & (cn("tb1_入力フラグ２") + 0)
                    strOUT += "," & (cn("tb1_入力フラグ３") + 0)

                    sw.WriteLine(CNM_CUT(strOUT)) '書込み"
                    OUTCNT += 1
                End While
            End If

            sw.Close()
            FileOpenf = False

        Catch ex As Exception
            ' As in the other methods, the method name in the message identifies which record
            ' failed.
            Throw New Exception("基FD02310 " & ex.Message, ex)
        Finally
            If FileOpenf = True Then
                sw.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If cn IsNot Nothing Then cn.Dispose()
        End Try

        ' ret is set only after the Finally block, so reaching this line means no exception
        ' escaped.
        ret = True
        Return ret
    End Function
#End Region

End Class
