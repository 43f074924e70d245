' Exports rows of table 様式22H as comma-separated text lines, with one function per record code
' from 02206 to 02210, each appending to a Shift_JIS (code page 932) file at the given path. Each
' function selects the rows for one year, prefecture and insurer, replaces the insurer number with
' the OLDHCD value that Refer returns from 保険者マスタ when there is one, and writes a quoted key
' followed by that record's columns. The functions share the class-level counters OUTCNT and
' CHKCNT: OUTCNT is reset at the start of every call, and after the call its value is added to
' CHKCNT, which is never reset here. Failures are rethrown with the function name prefixed, and a
' normal return is always True.
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Web.HttpServerUtility


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Record 02206 writes two constant zero fields and then H023B to H026B. The year is matched as
    ''' quoted text, while the prefecture and insurer are matched as numbers.
    ''' </summary>
    Public Function 基FD02206(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr2 As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim strLINE As String = ""
        Dim selectCount As String
        Dim WW_FL As System.IO.StreamWriter
        Dim bOpen As Boolean = False
        Dim Rtn As Boolean = False

        SQL1 = "select "
        SQL1 += " tb1.年度 As tb1_年度"
        SQL1 += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 += ",tb1.保険者番号 As tb1_保険者番号"

        SQL1 += ",tb1.H023B As tb1_H023B"
        SQL1 += ",tb1.H024B As tb1_H024B"
        SQL1 += ",tb1.H025B As tb1_H025B"
        SQL1 += ",tb1.H026B As tb1_H026B"

        SQL1 += " from 様式22H As tb1 "
        ' Apostrophes in the year are doubled so that it stays inside its quotes. Val turns the
        ' other two arguments into numbers, so "013" filters on 13 and non-numeric text filters on
        ' 0.
        SQL1 += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL1 += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Rtn = False
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened in append mode, which creates it if it is missing, so a call that
        ' finds no rows leaves an empty file for the Finally block to remove. The file is opened
        ' before the Try, so a failure here is not wrapped and leaves OUTCNT and CHKCNT untouched.
        WW_FL = New System.IO.StreamWriter(pPATH, True, sjisEnc)
        bOpen = True

        Try
            ' OUTCNT is class-level and is reset here, so after the call it holds only this call's
            ' rows.
            OUTCNT = 0
            dr2 = DBC.ExecuteSql2(SQL1)
            If dr2.HasRows = True Then
                While dr2.Read()
                    ' 年度 must convert to a Date, because only its four-digit year is used in the
                    ' key.
                    Dim wnen As Date = dr2("tb1_年度")
                    Dim wtodou As String = dr2("tb1_年度")
                    Dim wkusc As String = dr2("tb1_都道府県番号")
                    ' An OLDHCD value of "0" is treated as no mapping, and the row's own insurer
                    ' number is used instead.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr2("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' Val followed by the format "000" pads to three digits, so "7" becomes "007".
                    ' Longer values are not cut, so 1234 stays "1234".
                    Dim hokenjano As String = Val(If(wHCD <> "", wHCD, dr2("tb1_保険者番号"))).ToString("000")

                    strLINE = ""
                    ' For example, year 2023, prefecture 1 and insurer 45 give "02206" & "23" &
                    ' "01" & "045", which is written as the quoted key "022062301045".
                    strLINE += """" & "02206" & wnen.ToString("yyyy").Substring(2, 2) & Val(dr2("tb1_都道府県番号")).ToString("00") & hokenjano & """"
                    ' These two zero fields are fixed for record 02206 and come before the four
                    ' H0xxB values.
                    strLINE += "," & 0
                    strLINE += "," & 0
                    strLINE += "," & dr2("tb1_H023B")
                    strLINE += "," & dr2("tb1_H024B")
                    strLINE += "," & dr2("tb1_H025B")
                    strLINE += "," & dr2("tb1_H026B")


                    ' OUTCNT is increased only after WriteLine returns, so it counts lines that
                    ' were actually written.
                    WW_FL.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' The writer is closed here, before the Finally block checks the file length, so
            ' buffered text is on disk when the size is read. Clearing bOpen keeps the writer from
            ' being closed a second time.
            WW_FL.Close()
            bOpen = False

        Catch ex As Exception
            ' The message is prefixed with the record code, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基FD02206 " & ex.Message, ex)

        Finally
            ' This is reached with bOpen still True only when an exception stopped the code before
            ' the normal Close.
            If bOpen Then
                WW_FL.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only when it is empty, so lines
            ' appended to the same path by earlier calls are kept. Otherwise this call's count is added to CHKCNT.
            ' This runs even when an exception is being rethrown, so a partly written file with at
            ' least one row is kept and counted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' dr2 stays Nothing if ExecuteSql2 threw, which is why it is checked before Dispose.
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        ' Every path that does not throw returns True, so callers learn of failure only through
        ' exceptions.
        Rtn = True
        Return Rtn

    End Function

    ''' <summary>
    ''' Record 02207 writes H056 to H060 straight after the key, with no constant fields.
    ''' </summary>
    Public Function 基FD02207(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr2 As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim strLINE As String = ""
        Dim selectCount As String
        Dim WW_FL As System.IO.StreamWriter
        Dim bOpen As Boolean = False
        Dim Rtn As Boolean = False

        SQL1 = "select "
        SQL1 += " tb1.年度 As tb1_年度"
        SQL1 += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 += ",tb1.保険者番号 As tb1_保険者番号"

        SQL1 += ",tb1.H056 As tb1_H056"
        SQL1 += ",tb1.H057 As tb1_H057"
        SQL1 += ",tb1.H058 As tb1_H058"
        SQL1 += ",tb1.H059 As tb1_H059"
        SQL1 += ",tb1.H060 As tb1_H060"

        SQL1 += " from 様式22H As tb1 "
        ' The filter is the same as in 基FD02206: the year is quoted with apostrophes doubled, and
        ' the other two arguments go through Val.
        SQL1 += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL1 += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Rtn = False
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened in append mode with code page 932 before the Try, as in 基FD02206.
        WW_FL = New System.IO.StreamWriter(pPATH, True, sjisEnc)
        bOpen = True

        Try
            ' The shared row counter is reset for this call only.
            OUTCNT = 0
            dr2 = DBC.ExecuteSql2(SQL1)
            If dr2.HasRows = True Then
                While dr2.Read()
                    Dim wnen As Date = dr2("tb1_年度")
                    Dim wtodou As String = dr2("tb1_年度")
                    Dim wkusc As String = dr2("tb1_都道府県番号")
                    ' If the lookup returns "0", the row's own insurer number is kept.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr2("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim hokenjano As String = Val(If(wHCD <> "", wHCD, dr2("tb1_保険者番号"))).ToString("000")

                    strLINE = ""
                    ' The key layout is the same as in 基FD02206 (code, two-digit year, two-digit
                    ' prefecture, padded insurer), with 02207 as its prefix.
                    strLINE += """" & "02207" & wnen.ToString("yyyy").Substring(2, 2) & Val(dr2("tb1_都道府県番号")).ToString("00") & hokenjano & """"
                    strLINE += "," & dr2("tb1_H056")
                    strLINE += "," & dr2("tb1_H057")
                    strLINE += "," & dr2("tb1_H058")
                    strLINE += "," & dr2("tb1_H059")
                    strLINE += "," & dr2("tb1_H060")


                    ' A line is counted only once it has been written.
                    WW_FL.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            WW_FL.Close()
            bOpen = False

        Catch ex As Exception
            ' The exception is wrapped with this record's code so the caller can tell which export
            ' failed.
            Throw New Exception("基FD02207 " & ex.Message, ex)

        Finally
            If bOpen Then
                WW_FL.Close()
            End If
            ' This applies the same empty-file rule as 基FD02206: the file is deleted only when
            ' this call wrote nothing and the file is still zero bytes long.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is released last, after the file has been dealt with.
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        Rtn = True
        Return Rtn

    End Function

    ''' <summary>
    ''' Record 02208 writes H071 unchanged and passes H078 to H080 through Fix.
    ''' </summary>
    Public Function 基FD02208(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr2 As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim strLINE As String = ""
        Dim selectCount As String
        Dim WW_FL As System.IO.StreamWriter
        Dim bOpen As Boolean = False
        Dim Rtn As Boolean = False

        SQL1 = "select "
        SQL1 += " tb1.年度 As tb1_年度"
        SQL1 += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 += ",tb1.保険者番号 As tb1_保険者番号"

        SQL1 += ",tb1.H071 As tb1_H071"
        SQL1 += ",tb1.H078 As tb1_H078"
        SQL1 += ",tb1.H079 As tb1_H079"
        SQL1 += ",tb1.H080 As tb1_H080"

        SQL1 += " from 様式22H As tb1 "
        ' The filter is built the same way as in the other functions in the class.
        SQL1 += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL1 += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Rtn = False
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        WW_FL = New System.IO.StreamWriter(pPATH, True, sjisEnc)
        bOpen = True

        Try
            OUTCNT = 0
            dr2 = DBC.ExecuteSql2(SQL1)
            If dr2.HasRows = True Then
                While dr2.Read()
                    Dim wnen As Date = dr2("tb1_年度")
                    Dim wtodou As String = dr2("tb1_年度")
                    Dim wkusc As String = dr2("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr2("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' The padded insurer number comes from OLDHCD when it is present, otherwise
                    ' from the row.
                    Dim hokenjano As String = Val(If(wHCD <> "", wHCD, dr2("tb1_保険者番号"))).ToString("000")

                    strLINE = ""
                    ' The key prefix is 02208; the year, prefecture and insurer parts are built
                    ' the same way as in 基FD02206.
                    strLINE += """" & "02208" & wnen.ToString("yyyy").Substring(2, 2) & Val(dr2("tb1_都道府県番号")).ToString("00") & hokenjano & """"
                    strLINE += "," & dr2("tb1_H071")
                    ' Fix drops the fractional part toward zero, so 12.9 is written as 12 and -2.5
                    ' as -2.
                    strLINE += "," & Fix(dr2("tb1_H078"))
                    strLINE += "," & Fix(dr2("tb1_H079"))
                    strLINE += "," & Fix(dr2("tb1_H080"))


                    WW_FL.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing here flushes the file before the length check in Finally.
            WW_FL.Close()
            bOpen = False

        Catch ex As Exception
            ' The record code is added to the message and the inner exception is kept.
            Throw New Exception("基FD02208 " & ex.Message, ex)

        Finally
            If bOpen Then
                WW_FL.Close()
            End If
            ' If no rows were written and the file is empty, it is deleted; otherwise this call's
            ' count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        Rtn = True
        Return Rtn

    End Function

    ''' <summary>
    ''' Record 02209 writes H081 unchanged and truncates H088 to H090 with Fix, in the same shape as
    ''' 02208.
    ''' </summary>
    Public Function 基FD02209(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr2 As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim strLINE As String = ""
        Dim selectCount As String
        Dim WW_FL As System.IO.StreamWriter
        Dim bOpen As Boolean = False
        Dim Rtn As Boolean = False

        SQL1 = "select "
        SQL1 += " tb1.年度 As tb1_年度"
        SQL1 += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 += ",tb1.保険者番号 As tb1_保険者番号"

        SQL1 += ",tb1.H081 As tb1_H081"
        SQL1 += ",tb1.H088 As tb1_H088"
        SQL1 += ",tb1.H089 As tb1_H089"
        SQL1 += ",tb1.H090 As tb1_H090"

        SQL1 += " from 様式22H As tb1 "
        ' The year is quoted with apostrophes escaped, and the prefecture and insurer are numeric
        ' through Val.
        SQL1 += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL1 += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Rtn = False
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        WW_FL = New System.IO.StreamWriter(pPATH, True, sjisEnc)
        bOpen = True

        Try
            OUTCNT = 0
            dr2 = DBC.ExecuteSql2(SQL1)
            If dr2.HasRows = True Then
                While dr2.Read()
                    Dim wnen As Date = dr2("tb1_年度")
                    Dim wtodou As String = dr2("tb1_年度")
                    Dim wkusc As String = dr2("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr2("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' The insurer part is padded to at least three digits.
                    Dim hokenjano As String = Val(If(wHCD <> "", wHCD, dr2("tb1_保険者番号"))).ToString("000")

                    strLINE = ""
                    ' The key prefix is 02209, with the same year, prefecture and insurer layout
                    ' as the other records.
                    strLINE += """" & "02209" & wnen.ToString("yyyy").Substring(2, 2) & Val(dr2("tb1_都道府県番号")).ToString("00") & hokenjano & """"
                    strLINE += "," & dr2("tb1_H081")
                    ' As in 基FD02208, these three values lose their fraction toward zero before
                    ' being written.
                    strLINE += "," & Fix(dr2("tb1_H088"))
                    strLINE += "," & Fix(dr2("tb1_H089"))
                    strLINE += "," & Fix(dr2("tb1_H090"))


                    WW_FL.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            WW_FL.Close()
            bOpen = False

        Catch ex As Exception
            ' The exception is wrapped with code 02209.
            Throw New Exception("基FD02209 " & ex.Message, ex)

        Finally
            If bOpen Then
                WW_FL.Close()
            End If
            ' An empty file left by a call that found no rows is removed; otherwise CHKCNT is
            ' increased.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        Rtn = True
        Return Rtn

    End Function

    ''' <summary>
    ''' Record 02210 writes the A-suffixed counterparts of the 02209 columns. Unlike 02209, it
    ''' writes H088A to H090A without Fix, so any fractional part appears in the output.
    ''' </summary>
    Public Function 基FD02210(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr2 As OdbcDataReader = Nothing
        Dim SQL1 As String = ""
        Dim strLINE As String = ""
        Dim selectCount As String
        Dim WW_FL As System.IO.StreamWriter
        Dim bOpen As Boolean = False
        Dim Rtn As Boolean = False

        SQL1 = "select "
        SQL1 += " tb1.年度 As tb1_年度"
        SQL1 += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL1 += ",tb1.保険者番号 As tb1_保険者番号"

        SQL1 += ",tb1.H081A As tb1_H081A"
        SQL1 += ",tb1.H088A As tb1_H088A"
        SQL1 += ",tb1.H089A As tb1_H089A"
        SQL1 += ",tb1.H090A As tb1_H090A"

        SQL1 += " from 様式22H As tb1 "
        SQL1 += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL1 += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Rtn = False
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        WW_FL = New System.IO.StreamWriter(pPATH, True, sjisEnc)
        bOpen = True

        Try
            OUTCNT = 0
            dr2 = DBC.ExecuteSql2(SQL1)
            If dr2.HasRows = True Then
                While dr2.Read()
                    Dim wnen As Date = dr2("tb1_年度")
                    Dim wtodou As String = dr2("tb1_年度")
                    Dim wkusc As String = dr2("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr2("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' The insurer part is taken from OLDHCD when it is present and not "0", and is
                    ' padded to three digits.
                    Dim hokenjano As String = Val(If(wHCD <> "", wHCD, dr2("tb1_保険者番号"))).ToString("000")

                    strLINE = ""
                    ' The key prefix is 02210, with the same layout as the other four records.
                    strLINE += """" & "02210" & wnen.ToString("yyyy").Substring(2, 2) & Val(dr2("tb1_都道府県番号")).ToString("00") & hokenjano & """"
                    strLINE += "," & dr2("tb1_H081A")
                    strLINE += "," & dr2("tb1_H088A")
                    strLINE += "," & dr2("tb1_H089A")
                    strLINE += "," & dr2("tb1_H090A")


                    ' CNM_CUT is applied to the whole line, key included, before it is written.
                    WW_FL.WriteLine(CNM_CUT(strLINE))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            WW_FL.Close()
            bOpen = False

        Catch ex As Exception
            ' The error message is prefixed with the record code 02210.
            Throw New Exception("基FD02210 " & ex.Message, ex)

        Finally
            If bOpen Then
                WW_FL.Close()
            End If
            ' The same empty-file and counter rule as in the other four functions applies here.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr2 IsNot Nothing Then dr2.Dispose()
        End Try

        ' A normal completion returns True, as every other function here does.
        Rtn = True
        Return Rtn

    End Function

End Class
