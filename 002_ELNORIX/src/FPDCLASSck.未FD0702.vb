' Writes per-insurer check records as comma-separated lines appended to a text file in code page
' 932, with one function per record type, and adds placeholder rows to one source table. Each
' writer function selects the 様式7M or 繰入金額 rows for one year, prefecture and insurer. It turns
' each row into a quoted 12-character key followed by field values, passes the line through
' CNM_CUT and counts it in the shared OUTCNT, which is then added to the shared CHKCNT. 未FD001前
' inserts all-zero 繰入金額 rows for the qualifying CONTL entries of a prefecture, and when it runs
' first, 未FD0101 to 未FD0103 output those zero rows. Every function either returns True or rethrows
' the error with its own name as a prefix, so callers never receive False.
Imports System.IO
Partial Public Class FPDCLASSck
    ''' <summary>
    ''' 未出力チェックファイル出力
    ''' </summary>
    Public Function 未FD0702(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' The reader starts as Nothing so that Finally can tell whether ExecuteSql2 ever returned
        ' one before it disposes it.
        Dim objReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "", strdata As String = ""
        ' fin stays True while the writer is open and has not been closed by the normal path.
        ' Finally closes the writer only in that case, so an error inside the loop still releases
        ' the file, and a successful run does not close it a second time.
        Dim fin As Boolean = False

        '　SQL文の作成 
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.M021 As tb1_M021"
        strSQL += " from 様式7M As tb1 "
        ' The year is quoted with its apostrophes doubled. Prefecture and insurer numbers pass
        ' through Val, so they enter the SQL as bare numbers: "013" becomes 13, and text that does
        ' not start with a digit becomes 0.
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The ordering fixes the line order in the file when more than one row matches the filter.
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0702 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer opens in append mode, so an existing file keeps its earlier lines. It is
        ' opened before Try, so a failure to open the path escapes without the name prefix and
        ' without the Finally cleanup.
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, enc)
        fin = True
        Try
            ' OUTCNT is class state reset on every call. Finally uses it to choose between
            ' deleting an empty file and adding the count to CHKCNT.
            OUTCNT = 0
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows = True Then
                Do While objReader.Read()
                    ' The 年度 column is read as a Date, and only its year is used when the key is
                    ' built.
                    Dim d年度 As Date = objReader("tb1_年度")
                    Dim 年度 As String = objReader("tb1_年度")
                    Dim 都道府県 As String = objReader("tb1_都道府県番号")
                    ' This looks up OLDHCD for the row's insurer number in 保険者マスタ. The next line
                    ' treats a result of "0" like an empty one, so the row's own insurer number is
                    ' used instead.
                    Dim H基本情報 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If H基本情報 = "0" Then H基本情報 = ""
                    ' Whichever number is chosen is formatted to three digits. OLDHCD "12" gives
                    ' "012", and with no usable OLDHCD an insurer number of 5 gives "005".
                    Dim 保険者番号 As String = Val(CStr(If(H基本情報 <> "", H基本情報, objReader("tb1_保険者番号")))).ToString("000")

                    strdata = ""
                    ' The key is record code 07002, then the last two digits of the year, the
                    ' two-digit prefecture and the three-digit insurer number, all inside double
                    ' quotes. For example, year 2023, prefecture 13 and insurer "012" give
                    ' "070022313012".
                    strdata += """" & "07002" & d年度.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' M021 is written as a quoted text field. A DBNull value or a single space
                    ' becomes an empty quoted field.
                    strdata += ",""" & If(IsDBNull(objReader("tb1_M021")) OrElse objReader("tb1_M021") = " ", "", objReader("tb1_M021")) & """"
                    ' Every line passes through CNM_CUT before it is written. OUTCNT counts a row
                    ' only after WriteLine returns.
                    sw.WriteLine(CNM_CUT(strdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes the written rows before Finally checks the file length. That
            ' way the length test counts this call's lines.
            sw.Close()
            fin = False
        Catch ex As Exception
            ' The caught exception is kept as the inner exception, and the function name is added
            ' to the front of its message.
            Throw New Exception("未FD0702 " & ex.Message, ex)
        Finally
            If fin = True Then sw.Close()
            ' An empty result deletes the file only while it is empty, keeping lines an earlier
            ' call appended to the same path. This also runs after an exception, and then any rows
            ' already written are still added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file and count handling, and only if
            ' ExecuteSql2 returned one.
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        未FD0702 = True
    End Function
    ''' <summary>
    ''' 未出力チェックファイル出力
    ''' </summary>
    Public Function 未FD0703(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "", strdata As String = ""
        Dim fin As Boolean = False

        '　SQL文の作成 
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.M031 As tb1_M031"
        strSQL += ",tb1.M034 As tb1_M034"
        strSQL += ",tb1.M035 As tb1_M035"
        strSQL += ",tb1.M036 As tb1_M036"
        strSQL += ",tb1.M037 As tb1_M037"
        strSQL += " from 様式7M As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0703 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, enc)
        fin = True
        Try
            OUTCNT = 0
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows = True Then
                Do While objReader.Read()
                    Dim d年度 As Date = objReader("tb1_年度")
                    Dim 年度 As String = objReader("tb1_年度")
                    Dim 都道府県 As String = objReader("tb1_都道府県番号")
                    Dim H基本情報 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If H基本情報 = "0" Then H基本情報 = ""
                    Dim 保険者番号 As String = Val(CStr(If(H基本情報 <> "", H基本情報, objReader("tb1_保険者番号")))).ToString("000")

                    strdata = ""
                    ' The key has the same layout as in 未FD0702, with record code 07003.
                    strdata += """" & "07003" & d年度.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' M031 becomes three numeric fields, taken from the GetWareki2 parts "JJ",
                    ' "MM" and "DD". Val drops leading zeros, so a part "05" is written as 5. A
                    ' DBNull M031 writes 0,0,0.
                    strdata += "," & If(IsDBNull(objReader("tb1_M031")), 0, Val(GetWareki2(objReader("tb1_M031"), "JJ")))
                    strdata += "," & If(IsDBNull(objReader("tb1_M031")), 0, Val(GetWareki2(objReader("tb1_M031"), "MM")))
                    strdata += "," & If(IsDBNull(objReader("tb1_M031")), 0, Val(GetWareki2(objReader("tb1_M031"), "DD")))
                    ' M034 to M037 are appended unquoted, exactly as the reader returns them. They
                    ' get no DBNull substitution, unlike M031.
                    strdata += "," & objReader("tb1_M034")
                    strdata += "," & objReader("tb1_M035")
                    strdata += "," & objReader("tb1_M036")
                    strdata += "," & objReader("tb1_M037")
                    sw.WriteLine(CNM_CUT(strdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fin = False
        Catch ex As Exception
            Throw New Exception("未FD0703 " & ex.Message, ex)
        Finally
            If fin = True Then sw.Close()
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        未FD0703 = True
    End Function
    ''' <summary>
    ''' 未出力チェックファイル出力
    ''' </summary>
    Public Function 未FD0101(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "", strdata As String = ""
        Dim fin As Boolean = False

        '　SQL文の作成 
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.M011 As tb1_M011"
        strSQL += ",tb1.M012 As tb1_M012"
        strSQL += ",tb1.M013 As tb1_M013"
        strSQL += ",tb1.M014 As tb1_M014"
        strSQL += ",tb1.M015 As tb1_M015"
        ' This reads 繰入金額, the same table that 未FD001前 fills with zero rows for qualifying
        ' insurers.
        strSQL += " from 繰入金額 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0101 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, enc)
        fin = True
        Try
            OUTCNT = 0
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows = True Then
                Do While objReader.Read()
                    Dim d年度 As Date = objReader("tb1_年度")
                    Dim 年度 As String = objReader("tb1_年度")
                    Dim 都道府県 As String = objReader("tb1_都道府県番号")
                    Dim H基本情報 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If H基本情報 = "0" Then H基本情報 = ""
                    Dim 保険者番号 As String = Val(CStr(If(H基本情報 <> "", H基本情報, objReader("tb1_保険者番号")))).ToString("000")

                    strdata = ""
                    ' The record code is 00101, and the five M011 to M015 values follow as
                    ' unquoted fields.
                    strdata += """" & "00101" & d年度.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    strdata += "," & objReader("tb1_M011")
                    strdata += "," & objReader("tb1_M012")
                    strdata += "," & objReader("tb1_M013")
                    strdata += "," & objReader("tb1_M014")
                    strdata += "," & objReader("tb1_M015")
                    sw.WriteLine(CNM_CUT(strdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fin = False
        Catch ex As Exception
            Throw New Exception("未FD0101 " & ex.Message, ex)
        Finally
            If fin = True Then sw.Close()
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        未FD0101 = True
    End Function
    ''' <summary>
    ''' 未出力チェックファイル出力
    ''' </summary>
    Public Function 未FD0102(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "", strdata As String = ""
        Dim fin As Boolean = False

        '　SQL文の作成 
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.M021 As tb1_M021"
        strSQL += ",tb1.M022 As tb1_M022"
        strSQL += ",tb1.M023 As tb1_M023"
        strSQL += ",tb1.M024 As tb1_M024"
        strSQL += " from 繰入金額 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0102 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, enc)
        fin = True
        Try
            OUTCNT = 0
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows = True Then
                Do While objReader.Read()
                    Dim d年度 As Date = objReader("tb1_年度")
                    Dim 年度 As String = objReader("tb1_年度")
                    Dim 都道府県 As String = objReader("tb1_都道府県番号")
                    Dim H基本情報 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If H基本情報 = "0" Then H基本情報 = ""
                    Dim 保険者番号 As String = Val(CStr(If(H基本情報 <> "", H基本情報, objReader("tb1_保険者番号")))).ToString("000")

                    strdata = ""
                    ' The record code is 00102, followed by M021 to M024 as plain unquoted values.
                    strdata += """" & "00102" & d年度.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    strdata += "," & objReader("tb1_M021")
                    strdata += "," & objReader("tb1_M022")
                    strdata += "," & objReader("tb1_M023")
                    strdata += "," & objReader("tb1_M024")
                    sw.WriteLine(CNM_CUT(strdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fin = False
        Catch ex As Exception
            Throw New Exception("未FD0102 " & ex.Message, ex)
        Finally
            If fin = True Then sw.Close()
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        未FD0102 = True
    End Function
    ''' <summary>
    ''' 未出力チェックファイル出力
    ''' </summary>
    Public Function 未FD0103(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim objReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = "", strdata As String = ""
        Dim fin As Boolean = False

        '　SQL文の作成 
        strSQL = "select "
        strSQL += " tb1.年度 As tb1_年度"
        strSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 As tb1_保険者番号"
        strSQL += ",tb1.M031 As tb1_M031"
        strSQL += ",tb1.M032 As tb1_M032"
        strSQL += ",tb1.M033 As tb1_M033"
        strSQL += ",tb1.M034 As tb1_M034"
        strSQL += ",tb1.M035 As tb1_M035"
        strSQL += " from 繰入金額 As tb1 "
        strSQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0103 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As System.IO.StreamWriter = New StreamWriter(pPATH, True, enc)
        fin = True
        Try
            OUTCNT = 0
            objReader = DBC.ExecuteSql2(strSQL)
            If objReader.HasRows = True Then
                Do While objReader.Read()
                    Dim d年度 As Date = objReader("tb1_年度")
                    Dim 年度 As String = objReader("tb1_年度")
                    Dim 都道府県 As String = objReader("tb1_都道府県番号")
                    Dim H基本情報 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objReader("tb1_保険者番号"))
                    If H基本情報 = "0" Then H基本情報 = ""
                    Dim 保険者番号 As String = Val(CStr(If(H基本情報 <> "", H基本情報, objReader("tb1_保険者番号")))).ToString("000")

                    strdata = ""
                    ' The record code is 00103. Here M031 to M035 of 繰入金額 are written as plain
                    ' values, while 未FD0703 splits 様式7M's M031 through GetWareki2.
                    strdata += """" & "00103" & d年度.ToString("yyyy").Substring(2, 2) & Val(objReader("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    strdata += "," & objReader("tb1_M031")
                    strdata += "," & objReader("tb1_M032")
                    strdata += "," & objReader("tb1_M033")
                    strdata += "," & objReader("tb1_M034")
                    strdata += "," & objReader("tb1_M035")
                    sw.WriteLine(CNM_CUT(strdata))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            fin = False
        Catch ex As Exception
            Throw New Exception("未FD0103 " & ex.Message, ex)
        Finally
            If fin = True Then sw.Close()
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If objReader IsNot Nothing Then objReader.Dispose()
        End Try
        未FD0103 = True
    End Function

    ''' <summary>
    ''' 未ファイル作成前データ作成
    ''' </summary>
    Public Function 未FD001前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        未FD001前 = False
        Try
            Dim strSQL As String = ""
            ' CONTL is scanned along its second dimension, one entry per column. The first column
            ' whose row 0 is empty ends the scan, so any entries after a blank one are ignored.
            For c As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, c) = "" Then
                    Exit For
                End If
                ' An entry qualifies when its row 2 equals the prefecture as two-digit text, the
                ' Exist check passes, and rows 106 and 6 both equal 1. For example, an argument of
                ' "5" is compared as "05". The conditions use And, not AndAlso, so Exist runs its
                ' query for every scanned column, even when the prefecture does not match.
                If CONTL(2, c) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, CONTL(3, c), "繰入金額", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, c)) And
                    CONTL(106, c) = 1 And CONTL(6, c) = 1 Then
                    ' The insert uses the entry's prefecture CONTL(2, c) and insurer CONTL(3, c).
                    ' It sets all fifteen amount columns, M011 to M035, to 0 and sets 省令8条 to an
                    ' empty string.
                    strSQL = ""
                    strSQL += "Insert Into 繰入金額"
                    strSQL += "  ("
                    strSQL += "年度"
                    strSQL += ",都道府県番号"
                    strSQL += ",保険者番号"
                    strSQL += ",M011"
                    strSQL += ",M012"
                    strSQL += ",M013"
                    strSQL += ",M014"
                    strSQL += ",M015"
                    strSQL += ",M021"
                    strSQL += ",M022"
                    strSQL += ",M023"
                    strSQL += ",M024"
                    strSQL += ",M031"
                    strSQL += ",M032"
                    strSQL += ",M033"
                    strSQL += ",M034"
                    strSQL += ",M035"
                    strSQL += ",省令8条"
                    strSQL += ") Values  ("
                    ' A blank or all-space year is stored as null. Any other year is quoted with
                    ' its apostrophes doubled.
                    strSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    ' The CONTL values go into the statement as literal text without quotes. A
                    ' non-numeric value therefore makes the insert fail.
                    strSQL += "," & CONTL(2, c)
                    strSQL += "," & CONTL(3, c)
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",0"
                    strSQL += ",''"
                    strSQL += ")"
                    ' Each insert runs as its own statement. An error ends the loop and is
                    ' rethrown at the Catch, and inserts that ExecuteSql5 already ran are not
                    ' undone here.
                    Dim rtn As Integer = DBC.ExecuteSql5(strSQL)
                End If
            Next
            未FD001前 = True
        Catch ex As Exception
            ' The error is rethrown with the function name added to the front of the message,
            ' keeping the original as the inner exception.
            Throw New Exception("未FD001前 " & ex.Message, ex)
        End Try
    End Function
End Class
