Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one CSV line per matching row of 様式21HF1N to the file at pPATH in code page 932,
    ''' then returns True when it finishes. pINDX picks which numbered set of columns is read. p行
    ''' becomes part of each line's key, and the three remaining strings select the rows. OUTCNT is
    ''' reset by each call, and CHKCNT grows by the rows written.
    ''' </summary>
    Public Function 基FD021F1続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim obCmd As OdbcDataReader = Nothing
        Dim strSQLSEL As String = ""
        Dim strOut As String = ""
        Dim boolStreamOpen As Boolean = False

        strSQLSEL = "select "
        strSQLSEL = strSQLSEL & " tb1.年度 As tb1_年度"
        strSQLSEL = strSQLSEL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLSEL = strSQLSEL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Each column name is a fixed prefix plus pINDX as two digits, so pINDX = 3 reads H01003,
        ' H01103 and so on; a pINDX of 100 or more adds a third digit. Each column is aliased to
        ' its bare prefix, so the row loop reads the same field names whatever pINDX is.
        strSQLSEL = strSQLSEL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQLSEL = strSQLSEL & ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        strSQLSEL = strSQLSEL & ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        strSQLSEL = strSQLSEL & ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        strSQLSEL = strSQLSEL & ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        strSQLSEL = strSQLSEL & ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        strSQLSEL = strSQLSEL & ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        strSQLSEL = strSQLSEL & ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        strSQLSEL = strSQLSEL & ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        strSQLSEL = strSQLSEL & ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        strSQLSEL = strSQLSEL & ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        strSQLSEL = strSQLSEL & ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"
        strSQLSEL = strSQLSEL & " from 様式21HF1N As tb1 "
        ' The year is quoted, with any single quote inside it doubled. The prefecture and insurer
        ' numbers go through Val and are inserted as bare numbers: Val reads only leading digits,
        ' so "13" gives 13 and a string with no leading digits gives 0.
        strSQLSEL = strSQLSEL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                    "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQLSEL = strSQLSEL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続01 = False
        ' Code page 932 is the Japanese Shift JIS encoding. The True argument opens pPATH in
        ' append mode, so lines from earlier calls on the same path stay and new ones follow them.
        ' The writer is created before the Try, so an error opening the file reaches the caller
        ' without the method-name prefix.
        Dim encoding As Encoding = Encoding.GetEncoding(932)
        Dim DestFile As New StreamWriter(pPATH, True, encoding)

        boolStreamOpen = True
        Try
            ' OUTCNT is a class field, not a local; zeroing it here means the Finally block sees
            ' only this call's count.
            OUTCNT = 0
            obCmd = DBC.ExecuteSql2(strSQLSEL)
            If obCmd.HasRows Then
                While obCmd.Read
                    ' The 年度 field is converted to Date here; below, only the last two digits of
                    ' its four-digit year are used.
                    Dim w年度 As Date = obCmd!tb1_年度
                    Dim w年度文字 As String = obCmd!tb1_年度
                    Dim w都道府県番号文字 As String = obCmd!tb1_都道府県番号
                    ' Looks up OLDHCD in 保険者マスタ for the row's 保険者番号. A result of "0" is treated as
                    ' empty, and an empty result falls back to the row's own 保険者番号. The chosen
                    ' value goes through Val and is padded to three digits, so a fallback of 42
                    ' becomes "042", while 1234 stays four digits.
                    Dim w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & obCmd!tb1_保険者番号)
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    Dim w保険者番号文字 As String = ""
                    w保険者番号文字 = Val(CStr(If(w保険者番号 <> "", w保険者番号, obCmd!tb1_保険者番号))).ToString("000")
                    Dim w行NO文字 As String = p行.ToString("00")

                    strOut = ""
                    ' Builds the quoted key from "1F5", p行 as two digits, the year's last two
                    ' digits, the prefecture as two digits and the insurer number. For p行 = 7, a
                    ' year ending in 21, prefecture 13 and insurer 42, the key is "1F5072113042".
                    strOut = strOut & """" & "1F5" & w行NO文字 & w年度.ToString("yyyy").Substring(2, 2) & Val(obCmd!tb1_都道府県番号).ToString("00") & w保険者番号文字 & """"
                    ' H010 is the only value written inside double quotes, with any quote in it
                    ' doubled as CSV requires; ToString turns a database null into an empty
                    ' string. The remaining fields are appended unquoted, as read.
                    strOut = strOut & ",""" & (obCmd!tb1_H010).ToString().Replace("""", """""") & """"
                    strOut = strOut & "," & obCmd!tb1_H011
                    strOut = strOut & "," & obCmd!tb1_H012
                    strOut = strOut & "," & obCmd!tb1_H013
                    strOut = strOut & "," & obCmd!tb1_H014
                    strOut = strOut & "," & obCmd!tb1_H015
                    strOut = strOut & "," & obCmd!tb1_H016
                    strOut = strOut & "," & obCmd!tb1_H017
                    strOut = strOut & "," & obCmd!tb1_H018
                    strOut = strOut & "," & obCmd!tb1_H019
                    strOut = strOut & "," & obCmd!tb1_H020
                    strOut = strOut & "," & obCmd!tb1_H022

                    ' Each finished line passes through CNM_CUT before it is written, and OUTCNT
                    ' goes up once per line written.
                    DestFile.WriteLine(CNM_CUT(strOut))
                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the writer before Finally measures the file length. Clearing
            ' boolStreamOpen keeps Finally from closing it again. The GoTo leaves the Try, so
            ' Finally still runs before EXIT_PROC sets the result.
            DestFile.Close()
            boolStreamOpen = False
            GoTo EXIT_PROC
        Catch ex As Exception
            ' Puts the method name in front of the original message and keeps the original as the
            ' inner exception.
            Throw New Exception("基FD021F1続01 " & ex.Message, ex)
        Finally
            ' The flag is still True here only when an exception left the stream open, so the file
            ' is closed before its length is checked.
            If boolStreamOpen = True Then
                DestFile.Close()
            End If

            ' A call that writes no rows deletes the file at pPATH while it is empty. Otherwise its row count is
            ' added to CHKCNT. This runs in Finally, so it also happens after an exception,
            ' using the rows counted up to that point.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader stays Nothing if ExecuteSql2 failed before returning, so it is disposed
            ' only when one was obtained.
            If obCmd IsNot Nothing Then
                obCmd.Dispose()
            End If
        End Try
' Normal completion lands here and returns True. An exception thrown from Catch never reaches this
' label, so callers see a failure as an exception, not as a False result.
EXIT_PROC:
        基FD021F1続01 = True
        Exit Function
    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD021F1続01, but reads four columns of 様式21HF12N. It writes the
    ''' key, then three literal zeros, then those four values. pINDX, p行, the filters, OUTCNT and
    ''' CHKCNT all play the same roles.
    ''' </summary>
    Public Function 基FD021F1続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim obCmd As OdbcDataReader = Nothing
        Dim strSQLSEL As String = ""
        Dim strOut As String = ""
        Dim boolStreamOpen As Boolean = False

        strSQLSEL = "select "
        strSQLSEL = strSQLSEL & " tb1.年度 As tb1_年度"
        strSQLSEL = strSQLSEL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLSEL = strSQLSEL & ",tb1.保険者番号 As tb1_保険者番号"
        ' Here pINDX = 3 gives H02303 through H02603, each read back under its four-character
        ' alias.
        strSQLSEL = strSQLSEL & ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        strSQLSEL = strSQLSEL & ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        strSQLSEL = strSQLSEL & ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        strSQLSEL = strSQLSEL & ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        strSQLSEL = strSQLSEL & " from 様式21HF12N As tb1 "
        strSQLSEL = strSQLSEL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                    "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQLSEL = strSQLSEL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続02 = False
        Dim encoding As Encoding = Encoding.GetEncoding(932)
        Dim DestFile As New StreamWriter(pPATH, True, encoding)

        boolStreamOpen = True
        Try
            OUTCNT = 0
            obCmd = DBC.ExecuteSql2(strSQLSEL)
            If obCmd.HasRows Then
                While obCmd.Read
                    Dim w年度 As Date = obCmd!tb1_年度
                    Dim w年度文字 As String = obCmd!tb1_年度
                    Dim w都道府県番号文字 As String = obCmd!tb1_都道府県番号
                    ' The insurer part of the key uses the same OLDHCD lookup and fallback as
                    ' 基FD021F1続01. Rows with the same year, prefecture, insurer and p行 therefore
                    ' get the same key in both methods.
                    Dim w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & obCmd!tb1_保険者番号)
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    Dim w保険者番号文字 As String = ""
                    w保険者番号文字 = Val(CStr(If(w保険者番号 <> "", w保険者番号, obCmd!tb1_保険者番号))).ToString("000")
                    Dim w行NO文字 As String = p行.ToString("00")

                    strOut = ""
                    strOut = strOut & """" & "1F5" & w行NO文字 & w年度.ToString("yyyy").Substring(2, 2) & Val(obCmd!tb1_都道府県番号).ToString("00") & w保険者番号文字 & """"
                    ' Each line has eight fields: the key, three zeros, and H023 to H026.
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & obCmd!tb1_H023
                    strOut = strOut & "," & obCmd!tb1_H024
                    strOut = strOut & "," & obCmd!tb1_H025
                    strOut = strOut & "," & obCmd!tb1_H026

                    DestFile.WriteLine(CNM_CUT(strOut))
                    OUTCNT += 1
                End While
            End If
            DestFile.Close()
            boolStreamOpen = False
            GoTo EXIT_PROC
        Catch ex As Exception
            Throw New Exception("基FD021F1続02 " & ex.Message, ex)
        Finally
            If boolStreamOpen = True Then
                DestFile.Close()
            End If

            ' Because the file is opened in append mode, a call that writes nothing leaves any
            ' earlier lines in place; only a file still at zero bytes is removed.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset in these methods, so it keeps a running total across
                ' calls.
                CHKCNT += OUTCNT
            End If

            If obCmd IsNot Nothing Then
                obCmd.Dispose()
            End If
        End Try
EXIT_PROC:
        基FD021F1続02 = True
        Exit Function
    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD021F1続02, reading H093 to H096 from 様式21HF13N instead, with the
    ''' same eight-field line of key, three zeros and four values.
    ''' </summary>
    Public Function 基FD021F1続03(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim obCmd As OdbcDataReader = Nothing
        Dim strSQLSEL As String = ""
        Dim strOut As String = ""
        Dim boolStreamOpen As Boolean = False

        strSQLSEL = "select "
        strSQLSEL = strSQLSEL & " tb1.年度 As tb1_年度"
        strSQLSEL = strSQLSEL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLSEL = strSQLSEL & ",tb1.保険者番号 As tb1_保険者番号"
        ' For example, pINDX = 12 selects H09312, H09412, H09512 and H09612.
        strSQLSEL = strSQLSEL & ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        strSQLSEL = strSQLSEL & ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        strSQLSEL = strSQLSEL & ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        strSQLSEL = strSQLSEL & ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        strSQLSEL = strSQLSEL & " from 様式21HF13N As tb1 "
        strSQLSEL = strSQLSEL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                    "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQLSEL = strSQLSEL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F1続03 = False
        Dim encoding As Encoding = Encoding.GetEncoding(932)
        Dim DestFile As New StreamWriter(pPATH, True, encoding)

        boolStreamOpen = True
        Try
            OUTCNT = 0
            obCmd = DBC.ExecuteSql2(strSQLSEL)
            If obCmd.HasRows Then
                While obCmd.Read
                    Dim w年度 As Date = obCmd!tb1_年度
                    Dim w年度文字 As String = obCmd!tb1_年度
                    Dim w都道府県番号文字 As String = obCmd!tb1_都道府県番号
                    Dim w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & obCmd!tb1_保険者番号)
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    Dim w保険者番号文字 As String = ""
                    w保険者番号文字 = Val(CStr(If(w保険者番号 <> "", w保険者番号, obCmd!tb1_保険者番号))).ToString("000")
                    Dim w行NO文字 As String = p行.ToString("00")

                    strOut = ""
                    ' The key is built the same way as in the other methods, so it does not show
                    ' which table was read. Lines differ only by p行 and the row's year, prefecture
                    ' and insurer.
                    strOut = strOut & """" & "1F5" & w行NO文字 & w年度.ToString("yyyy").Substring(2, 2) & Val(obCmd!tb1_都道府県番号).ToString("00") & w保険者番号文字 & """"
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & obCmd!tb1_H093
                    strOut = strOut & "," & obCmd!tb1_H094
                    strOut = strOut & "," & obCmd!tb1_H095
                    strOut = strOut & "," & obCmd!tb1_H096

                    DestFile.WriteLine(CNM_CUT(strOut))
                    OUTCNT += 1
                End While
            End If
            DestFile.Close()
            boolStreamOpen = False
            GoTo EXIT_PROC
        Catch ex As Exception
            ' The message starts with this method's own name, which tells a caller which of the
            ' four methods failed.
            Throw New Exception("基FD021F1続03 " & ex.Message, ex)
        Finally
            If boolStreamOpen = True Then
                DestFile.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If obCmd IsNot Nothing Then
                obCmd.Dispose()
            End If
        End Try
EXIT_PROC:
        基FD021F1続03 = True
        Exit Function
    End Function
    ''' <summary>
    ''' Joins 様式21HF12N with 様式21HF1N. Each line has thirteen fields: the key, three zeros, eight
    ''' values from the first table and H041 from the second.
    ''' </summary>
    Public Function 基FD021F1続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim obCmd As OdbcDataReader = Nothing
        Dim strSQLSEL As String = ""
        Dim strOut As String = ""
        Dim boolStreamOpen As Boolean = False

        strSQLSEL = "select "
        strSQLSEL = strSQLSEL & " tb1.年度 As tb1_年度"
        strSQLSEL = strSQLSEL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQLSEL = strSQLSEL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQLSEL = strSQLSEL & ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        strSQLSEL = strSQLSEL & ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        strSQLSEL = strSQLSEL & ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        strSQLSEL = strSQLSEL & ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        strSQLSEL = strSQLSEL & ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        strSQLSEL = strSQLSEL & ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        strSQLSEL = strSQLSEL & ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        strSQLSEL = strSQLSEL & ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        ' tb2 is 様式21HF1N, the table 基FD021F1続01 reads. Its H041 column takes the same pINDX
        ' suffix, so both tables are read at the same index.
        strSQLSEL = strSQLSEL & ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        strSQLSEL = strSQLSEL & " from 様式21HF12N As tb1 "
        ' The inner join matches on year, prefecture and insurer number. A row of 様式21HF12N with
        ' no counterpart in 様式21HF1N produces no line, and one with several matches produces a
        ' line for each pair.
        strSQLSEL = strSQLSEL & " inner join 様式21HF1N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        strSQLSEL = strSQLSEL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                    "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The sort columns are qualified with tb1 because both joined tables have columns of these
        ' names, which would otherwise be ambiguous.
        strSQLSEL = strSQLSEL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD021F1続04 = False
        Dim encoding As Encoding = Encoding.GetEncoding(932)
        Dim DestFile As New StreamWriter(pPATH, True, encoding)

        boolStreamOpen = True
        Try
            OUTCNT = 0
            obCmd = DBC.ExecuteSql2(strSQLSEL)
            If obCmd.HasRows Then
                While obCmd.Read
                    Dim w年度 As Date = obCmd!tb1_年度
                    Dim w年度文字 As String = obCmd!tb1_年度
                    Dim w都道府県番号文字 As String = obCmd!tb1_都道府県番号
                    Dim w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & obCmd!tb1_保険者番号)
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    Dim w保険者番号文字 As String = ""
                    w保険者番号文字 = Val(CStr(If(w保険者番号 <> "", w保険者番号, obCmd!tb1_保険者番号))).ToString("000")
                    Dim w行NO文字 As String = p行.ToString("00")

                    strOut = ""
                    strOut = strOut & """" & "1F5" & w行NO文字 & w年度.ToString("yyyy").Substring(2, 2) & Val(obCmd!tb1_都道府県番号).ToString("00") & w保険者番号文字 & """"
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & 0
                    strOut = strOut & "," & obCmd!tb1_H053
                    strOut = strOut & "," & obCmd!tb1_H054
                    strOut = strOut & "," & obCmd!tb1_H055
                    strOut = strOut & "," & obCmd!tb1_H056
                    strOut = strOut & "," & obCmd!tb1_H057
                    strOut = strOut & "," & obCmd!tb1_H058
                    strOut = strOut & "," & obCmd!tb1_H059
                    strOut = strOut & "," & obCmd!tb1_H060
                    ' The joined H041 value comes last, after the eight tb1 values.
                    strOut = strOut & "," & obCmd!tb2_H041

                    DestFile.WriteLine(CNM_CUT(strOut))
                    OUTCNT += 1
                End While
            End If
            DestFile.Close()
            boolStreamOpen = False
            GoTo EXIT_PROC
        Catch ex As Exception
            Throw New Exception("基FD021F1続04 " & ex.Message, ex)
        Finally
            If boolStreamOpen = True Then
                DestFile.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If obCmd IsNot Nothing Then
                obCmd.Dispose()
            End If
        End Try
EXIT_PROC:
        基FD021F1続04 = True
        Exit Function
    End Function

End Class
