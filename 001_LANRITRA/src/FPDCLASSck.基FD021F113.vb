' Writes comma-separated records for one year, prefecture and insurer from the 様式21HF1, 様式21HF12
' and 様式21HF13 tables into a text file, one public method per record kind. Each method builds a
' SELECT filtered by the three keys, with the numeric keys normalised by ToSqlNumber_69. It
' appends every returned row to the file at pPATH in code page 932, led by a quoted ID made of a
' fixed prefix, the two-digit year, the two-digit prefecture and a three-digit insurer code that
' prefers the OLDHCD value from 保険者マスタ. The methods share the class fields OUTCNT, reset on each
' call, and CHKCNT, which gathers row counts across calls; because each method opens pPATH for
' append, calls against the same path add to one file.
Imports CHKIB.COMMON
Imports CHKIB.COMMONDB
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Exports the 様式21HF1 rows matching the year, prefecture and insurer as record kind 1F125.
    ''' Each line holds the ID, record type 0, then the eleven columns H011I–H020I and H022I in
    ''' select order.
    ''' </summary>
    Public Function 基FD021F113(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSELECT As String = ""
        Dim sWork1 As String = ""
        Dim bBodyOpenFLG As Boolean = False

        ' Every column is aliased with a tb1_ prefix, and the loop below reads values only by
        ' those aliases, so a renamed alias must be changed in both places.
        strSELECT = "select "
        strSELECT += " tb1.年度 As tb1_年度"
        strSELECT += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSELECT += ",tb1.保険者番号 As tb1_保険者番号"
        strSELECT += ",tb1.H011I As tb1_H011I"
        strSELECT += ",tb1.H012I As tb1_H012I"
        strSELECT += ",tb1.H013I As tb1_H013I"
        strSELECT += ",tb1.H014I As tb1_H014I"
        strSELECT += ",tb1.H015I As tb1_H015I"
        strSELECT += ",tb1.H016I As tb1_H016I"
        strSELECT += ",tb1.H017I As tb1_H017I"
        strSELECT += ",tb1.H018I As tb1_H018I"
        strSELECT += ",tb1.H019I As tb1_H019I"
        strSELECT += ",tb1.H020I As tb1_H020I"
        strSELECT += ",tb1.H022I As tb1_H022I"
        strSELECT += " from 様式21HF1 As tb1 "
        ' Only the year is quoted, with its apostrophes doubled. Prefecture and insurer numbers go
        ' through ToSqlNumber_69, which runs before the Try, so bad input throws unwrapped and no
        ' file is opened.
        strSELECT += "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" & _
                            "   and   tb1.都道府県番号=" & ToSqlNumber_69(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                            "   and   tb1.保険者番号=" & ToSqlNumber_69(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three ORDER BY columns are fixed by the WHERE clause, so the order only decides line
        ' sequence when more than one row matches the same keys.
        strSELECT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F113 = False

        Dim objSW As System.IO.StreamWriter
        Dim objEnc As System.Text.Encoding
        ' Code page 932 is the Japanese Shift_JIS encoding; characters it cannot represent are
        ' replaced on write rather than raising an error.
        objEnc = System.Text.Encoding.GetEncoding(932)
        ' The file is opened with append set to True before the Try, so existing content at pPATH
        ' is kept and new lines follow it. If the path cannot be opened, the exception leaves the
        ' method unwrapped and neither counter is touched.
        objSW = New System.IO.StreamWriter(pPATH, True, objEnc)
        bBodyOpenFLG = True

        Try

            ' OUTCNT is a class field; resetting it here makes it count only this call's lines,
            ' which the Finally block then adds to CHKCNT.
            OUTCNT = 0



            objReader = DBC.ExecuteSql2(strSELECT)
            ' With no rows the loop is skipped and OUTCNT stays 0, which lets the Finally block
            ' remove a file that this call left empty.
            If objReader.HasRows = True Then                 '会員取得
                Do Until objReader.Read() = False
                    ' The year column is converted implicitly to DateTime, so it must hold a value
                    ' that converts to a date, or the row fails with a wrapped cast error. For
                    ' 2023, "yyyy" then characters 2–3 give "23".
                    Dim YYYY As DateTime = objReader("tb1_年度")
                    Dim setYYYY As String = CStr(objReader("tb1_年度"))
                    Dim 都道府県COD As String = CStr(objReader("tb1_都道府県番号"))
                    ' The master lookup runs once per row, keyed on the row's own insurer number
                    ' written into the condition text. A result of "0" is treated the same as
                    ' having no old code.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' Val reads the leading number of whichever code is chosen, and "000" pads it
                    ' to at least three digits. Insurer 12 with OLDHCD "0" gives "012", and OLDHCD
                    ' "345" gives "345". A value of 1000 or more keeps all its digits, so the ID
                    ' gets longer.
                    Dim 保険者番号 As String = Val(If(wOLDHCD <> "", wOLDHCD, CStr(objReader("tb1_保険者番号")))).ToString("000")

                    sWork1 = ""
                    ' For year 2023, prefecture 5 and insurer code "012", the first field is
                    ' "1F1252305012" wrapped in double quotes. The prefecture also passes through
                    ' Val and is padded to two digits.
                    sWork1 = sWork1 & """" & "1F125" & YYYY.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"                     '1:識別情報・任意コード、見出ID
                    ' After the constant record type, the data columns follow in SELECT order, so
                    ' adding a column means changing both the SELECT and this list in the same
                    ' order.
                    sWork1 = sWork1 & "," & 0                    '2:レコード種別
                    sWork1 = sWork1 & "," & objReader("tb1_H011I")
                    sWork1 = sWork1 & "," & objReader("tb1_H012I")
                    sWork1 = sWork1 & "," & objReader("tb1_H013I")
                    sWork1 = sWork1 & "," & objReader("tb1_H014I")
                    sWork1 = sWork1 & "," & objReader("tb1_H015I")
                    sWork1 = sWork1 & "," & objReader("tb1_H016I")
                    sWork1 = sWork1 & "," & objReader("tb1_H017I")
                    sWork1 = sWork1 & "," & objReader("tb1_H018I")
                    sWork1 = sWork1 & "," & objReader("tb1_H019I")
                    sWork1 = sWork1 & "," & objReader("tb1_H020I")
                    sWork1 = sWork1 & "," & objReader("tb1_H022I")
                    ' Each row becomes one line, passed through CNM_CUT before writing. OUTCNT
                    ' counts lines already written, so a failure mid-loop still leaves the partial
                    ' count for the Finally block to add to CHKCNT.
                    objSW.WriteLine(CNM_CUT(sWork1))
                    OUTCNT += 1
                Loop
            End If

            ' Closing here flushes the buffered lines, and clearing the flag stops the Finally
            ' block from closing the writer a second time.
            objSW.Close()
            bBodyOpenFLG = False

        Catch ex As Exception
            ' Any failure inside the Try, whether in the query, a conversion or a write, is
            ' rethrown with the method name prefixed and the original kept as the inner exception.
            ' The Finally block then runs before the exception leaves the method.
            Throw New Exception("基FD021F113 " & ex.Message, ex)
        Finally
            ' On the failure path the writer is still open. Closing it here, before the length
            ' check, pushes buffered text into the file and releases the handle before any delete
            ' is tried.
            If bBodyOpenFLG = True Then
                objSW.Close()
            End If
            ' With no rows written, the file at pPATH is deleted only while it is empty, so lines it
            ' held before this call, which opened it for append, stay. Otherwise the count is added to
            ' CHKCNT, which nothing here resets.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is Nothing when ExecuteSql2 itself failed, so it is disposed only if the
            ' query returned one.
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        ' This replaces the False assigned to the function name earlier, so every normal return is
        ' True and failures are reported only by exception.
        Return True
    End Function

    Public Function 基FD021F114(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSELECT As String = ""
        Dim sWork1 As String = ""
        Dim bBodyOpenFLG As Boolean = False

        strSELECT = "select "
        strSELECT += " tb1.年度 As tb1_年度"
        strSELECT += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSELECT += ",tb1.保険者番号 As tb1_保険者番号"
        strSELECT += ",tb1.H023I As tb1_H023I"
        strSELECT += ",tb1.H024I As tb1_H024I"
        strSELECT += ",tb1.H025I As tb1_H025I"
        strSELECT += ",tb1.H026I As tb1_H026I"
        strSELECT += " from 様式21HF12 As tb1 "
        strSELECT += "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" & _
                            "   and   tb1.都道府県番号=" & ToSqlNumber_69(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                            "   and   tb1.保険者番号=" & ToSqlNumber_69(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSELECT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F114 = False

        Dim objSW As System.IO.StreamWriter
        Dim objEnc As System.Text.Encoding
        objEnc = System.Text.Encoding.GetEncoding(932)
        objSW = New System.IO.StreamWriter(pPATH, True, objEnc)
        bBodyOpenFLG = True

        Try

            OUTCNT = 0


            objReader = DBC.ExecuteSql2(strSELECT)
            If objReader.HasRows = True Then                 '会員取得
                Do Until objReader.Read() = False
                    Dim YYYY As DateTime = objReader("tb1_年度")
                    Dim setYYYY As String = CStr(objReader("tb1_年度"))
                    Dim 都道府県COD As String = CStr(objReader("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim 保険者番号 As String = Val(If(wOLDHCD <> "", wOLDHCD, CStr(objReader("tb1_保険者番号")))).ToString("000")

                    sWork1 = ""
                    ' With the earlier example keys, this ID becomes "1F1262305012"; only the
                    ' five-character prefix differs between the methods.
                    sWork1 = sWork1 & """" & "1F126" & YYYY.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"                     '1:識別情報・任意コード、見出ID
                    sWork1 = sWork1 & "," & 0                    '2:レコード種別
                    ' These two constant zeros hold fields 3 and 4 so the data columns start at
                    ' field 5; dropping them shifts every later field.
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & objReader("tb1_H023I")
                    sWork1 = sWork1 & "," & objReader("tb1_H024I")
                    sWork1 = sWork1 & "," & objReader("tb1_H025I")
                    sWork1 = sWork1 & "," & objReader("tb1_H026I")
                    objSW.WriteLine(CNM_CUT(sWork1))
                    OUTCNT += 1
                Loop
            End If

            objSW.Close()
            bBodyOpenFLG = False

        Catch ex As Exception
            Throw New Exception("基FD021F114 " & ex.Message, ex)
        Finally
            If bBodyOpenFLG = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same flow, reading H093I–H096I from 様式21HF13 under kind 1F127, with the same two zero fields
    ''' before the data and eight fields per line.
    ''' </summary>
    Public Function 基FD021F115(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSELECT As String = ""
        Dim sWork1 As String = ""
        Dim bBodyOpenFLG As Boolean = False

        strSELECT = "select "
        strSELECT += " tb1.年度 As tb1_年度"
        strSELECT += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSELECT += ",tb1.保険者番号 As tb1_保険者番号"
        strSELECT += ",tb1.H093I As tb1_H093I"
        strSELECT += ",tb1.H094I As tb1_H094I"
        strSELECT += ",tb1.H095I As tb1_H095I"
        strSELECT += ",tb1.H096I As tb1_H096I"
        ' This is the only method here that reads 様式21HF13; the others read 様式21HF1 or 様式21HF12.
        strSELECT += " from 様式21HF13 As tb1 "
        strSELECT += "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" & _
                            "   and   tb1.都道府県番号=" & ToSqlNumber_69(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                            "   and   tb1.保険者番号=" & ToSqlNumber_69(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSELECT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F115 = False

        Dim objSW As System.IO.StreamWriter
        Dim objEnc As System.Text.Encoding
        objEnc = System.Text.Encoding.GetEncoding(932)
        objSW = New System.IO.StreamWriter(pPATH, True, objEnc)
        bBodyOpenFLG = True

        Try

            OUTCNT = 0


            objReader = DBC.ExecuteSql2(strSELECT)
            If objReader.HasRows = True Then                 '会員取得
                Do Until objReader.Read() = False
                    Dim YYYY As DateTime = objReader("tb1_年度")
                    Dim setYYYY As String = CStr(objReader("tb1_年度"))
                    Dim 都道府県COD As String = CStr(objReader("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim 保険者番号 As String = Val(If(wOLDHCD <> "", wOLDHCD, CStr(objReader("tb1_保険者番号")))).ToString("000")

                    sWork1 = ""
                    sWork1 = sWork1 & """" & "1F127" & YYYY.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"                     '1:識別情報・任意コード、見出ID
                    sWork1 = sWork1 & "," & 0                    '2:レコード種別
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & objReader("tb1_H093I")
                    sWork1 = sWork1 & "," & objReader("tb1_H094I")
                    sWork1 = sWork1 & "," & objReader("tb1_H095I")
                    sWork1 = sWork1 & "," & objReader("tb1_H096I")
                    objSW.WriteLine(CNM_CUT(sWork1))
                    OUTCNT += 1
                Loop
            End If

            objSW.Close()
            bBodyOpenFLG = False

        Catch ex As Exception
            Throw New Exception("基FD021F115 " & ex.Message, ex)
        Finally
            If bBodyOpenFLG = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Reads H053I–H060I from 様式21HF12 under kind 1F128. After the ID, record type and two zeros
    ''' come eight data columns, giving twelve fields per line.
    ''' </summary>
    Public Function 基FD021F116(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSELECT As String = ""
        Dim sWork1 As String = ""
        Dim bBodyOpenFLG As Boolean = False

        strSELECT = "select "
        strSELECT += " tb1.年度 As tb1_年度"
        strSELECT += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSELECT += ",tb1.保険者番号 As tb1_保険者番号"
        strSELECT += ",tb1.H053I As tb1_H053I"
        strSELECT += ",tb1.H054I As tb1_H054I"
        strSELECT += ",tb1.H055I As tb1_H055I"
        strSELECT += ",tb1.H056I As tb1_H056I"
        strSELECT += ",tb1.H057I As tb1_H057I"
        strSELECT += ",tb1.H058I As tb1_H058I"
        strSELECT += ",tb1.H059I As tb1_H059I"
        strSELECT += ",tb1.H060I As tb1_H060I"
        strSELECT += " from 様式21HF12 As tb1 "
        strSELECT += "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" & _
                            "   and   tb1.都道府県番号=" & ToSqlNumber_69(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                            "   and   tb1.保険者番号=" & ToSqlNumber_69(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSELECT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F116 = False

        Dim objSW As System.IO.StreamWriter
        Dim objEnc As System.Text.Encoding
        objEnc = System.Text.Encoding.GetEncoding(932)
        objSW = New System.IO.StreamWriter(pPATH, True, objEnc)
        bBodyOpenFLG = True

        Try

            OUTCNT = 0


            objReader = DBC.ExecuteSql2(strSELECT)
            If objReader.HasRows = True Then                 '会員取得
                Do Until objReader.Read() = False
                    Dim YYYY As DateTime = objReader("tb1_年度")
                    Dim setYYYY As String = CStr(objReader("tb1_年度"))
                    Dim 都道府県COD As String = CStr(objReader("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim 保険者番号 As String = Val(If(wOLDHCD <> "", wOLDHCD, CStr(objReader("tb1_保険者番号")))).ToString("000")

                    sWork1 = ""
                    sWork1 = sWork1 & """" & "1F128" & YYYY.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"                     '1:識別情報・任意コード、見出ID
                    sWork1 = sWork1 & "," & 0                    '2:レコード種別
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & objReader("tb1_H053I")
                    sWork1 = sWork1 & "," & objReader("tb1_H054I")
                    sWork1 = sWork1 & "," & objReader("tb1_H055I")
                    sWork1 = sWork1 & "," & objReader("tb1_H056I")
                    sWork1 = sWork1 & "," & objReader("tb1_H057I")
                    sWork1 = sWork1 & "," & objReader("tb1_H058I")
                    sWork1 = sWork1 & "," & objReader("tb1_H059I")
                    sWork1 = sWork1 & "," & objReader("tb1_H060I")
                    objSW.WriteLine(CNM_CUT(sWork1))
                    OUTCNT += 1
                Loop
            End If

            objSW.Close()
            bBodyOpenFLG = False

        Catch ex As Exception
            Throw New Exception("基FD021F116 " & ex.Message, ex)
        Finally
            If bBodyOpenFLG = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Reads H063I–H066I from 様式21HF12 under kind 1F129, with eight fields per line laid out like
    ''' 基FD021F114.
    ''' </summary>
    Public Function 基FD021F117(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As OdbcDataReader = Nothing
        Dim strSELECT As String = ""
        Dim sWork1 As String = ""
        Dim bBodyOpenFLG As Boolean = False

        strSELECT = "select "
        strSELECT += " tb1.年度 As tb1_年度"
        strSELECT += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSELECT += ",tb1.保険者番号 As tb1_保険者番号"
        strSELECT += ",tb1.H063I As tb1_H063I"
        strSELECT += ",tb1.H064I As tb1_H064I"
        strSELECT += ",tb1.H065I As tb1_H065I"
        strSELECT += ",tb1.H066I As tb1_H066I"
        strSELECT += " from 様式21HF12 As tb1 "
        strSELECT += "  where tb1.年度='" & pﾈﾝﾄﾞ.Replace("'", "''") & "'" & _
                            "   and   tb1.都道府県番号=" & ToSqlNumber_69(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                            "   and   tb1.保険者番号=" & ToSqlNumber_69(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSELECT += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F117 = False

        Dim objSW As System.IO.StreamWriter
        Dim objEnc As System.Text.Encoding
        objEnc = System.Text.Encoding.GetEncoding(932)
        objSW = New System.IO.StreamWriter(pPATH, True, objEnc)
        bBodyOpenFLG = True

        Try

            OUTCNT = 0


            objReader = DBC.ExecuteSql2(strSELECT)
            If objReader.HasRows = True Then                 '会員取得
                Do Until objReader.Read() = False
                    Dim YYYY As DateTime = objReader("tb1_年度")
                    Dim setYYYY As String = CStr(objReader("tb1_年度"))
                    Dim 都道府県COD As String = CStr(objReader("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim 保険者番号 As String = Val(If(wOLDHCD <> "", wOLDHCD, CStr(objReader("tb1_保険者番号")))).ToString("000")

                    sWork1 = ""
                    sWork1 = sWork1 & """" & "1F129" & YYYY.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"                     '1:識別情報・任意コード、見出ID
                    sWork1 = sWork1 & "," & 0                    '2:レコード種別
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & 0
                    sWork1 = sWork1 & "," & objReader("tb1_H063I")
                    sWork1 = sWork1 & "," & objReader("tb1_H064I")
                    sWork1 = sWork1 & "," & objReader("tb1_H065I")
                    sWork1 = sWork1 & "," & objReader("tb1_H066I")
                    objSW.WriteLine(CNM_CUT(sWork1))
                    OUTCNT += 1
                Loop
            End If

            objSW.Close()
            bBodyOpenFLG = False

        Catch ex As Exception
            Throw New Exception("基FD021F117 " & ex.Message, ex)
        Finally
            If bBodyOpenFLG = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then
                objReader.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Turns a key passed as text into a plain integer literal for the SQL text, which is why the
    ''' prefecture and insurer keys are written unquoted.
    ''' </summary>
    Private Shared Function ToSqlNumber_69(ByVal pValue As String) As String
        ' Trim removes outer whitespace, then NumberStyles.Integer with the invariant culture
        ' accepts only an optional leading sign and digits. " 05 " parses to 5 and "+3" to 3,
        ' while "1.5", "1,000" or an empty string throw FormatException. A value beyond Decimal's
        ' range throws OverflowException, and Nothing fails at Trim.
        Dim dValue As Decimal = Decimal.Parse(pValue.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        ' Invariant formatting of the parsed Decimal drops leading zeros and any plus sign, so
        ' "007" becomes "7" and "-4" stays "-4".
        Return dValue.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
