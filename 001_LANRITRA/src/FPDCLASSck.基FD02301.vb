' Exports rows of table 様式23H0 for one year, prefecture number and insurer number as Shift-JIS
' comma-separated records, with one function for each record type from 02301 to 02305. All five
' follow the same pattern: build the query, open a writer on pPATH, write one quoted key plus
' value columns per row, count the rows in the shared OUTCNT, and add them to CHKCNT. 基FD02301
' opens the file for overwrite and the other four append, so when several record types share one
' path, 基FD02301 must run first and the others follow it. A file left holding no records is
' deleted, so an empty result leaves no file behind.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Directory
Imports System.IO.StringReader
Imports System.Text
Imports System.Text.Encoding
Imports CHKIB.ZACCESS
Imports System.Data.SqlClient
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.awt.geom
Imports CHKIB.CMCLS
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes record type 02301 with columns H011 to H020 and H022 for the given year, prefecture
    ''' and insurer, replacing any existing file at pPATH. It returns True when it completes. Any
    ''' failure inside the Try is rethrown with the function name prefixed, after the Finally block
    ''' has closed the writer and settled the counters.
    ''' </summary>
    Public Function 基FD02301(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim mcnt As Integer
        Dim OBJDR As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wHCODE As String = ""
        Dim buf As String = ""
        Dim 開始 As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H011 As tb1_H011"
        SQL &= ",tb1.H012 As tb1_H012"
        SQL &= ",tb1.H013 As tb1_H013"
        SQL &= ",tb1.H014 As tb1_H014"
        SQL &= ",tb1.H015 As tb1_H015"
        SQL &= ",tb1.H016 As tb1_H016"
        SQL &= ",tb1.H017 As tb1_H017"
        SQL &= ",tb1.H018 As tb1_H018"
        SQL &= ",tb1.H019 As tb1_H019"
        SQL &= ",tb1.H020 As tb1_H020"
        SQL &= ",tb1.H022 As tb1_H022"
        SQL &= " from 様式23H0 As tb1 "
        ' The year is compared as quoted text with each single quote doubled. Prefecture and
        ' insurer numbers go through Val, so "13" gives 13, and a non-numeric value gives 0, which
        ' then matches only rows numbered 0.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02301 = False
        ' Code page 932 is Shift-JIS, so Japanese text in the values is written in that encoding.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append is False here, so this call creates or truncates the file. The writer is opened
        ' before the Try, so an exception from opening it skips the Finally block and its counter
        ' updates.
        Dim sw As IO.StreamWriter = New IO.StreamWriter(pPATH, False, enc)
        開始 = True
        ' 開始 stays True until the normal close below, which tells the Finally block whether the
        ' writer still needs closing.
        Try

            ' OUTCNT is reset on each call, so afterwards it holds only the lines this call wrote.
            ' The Finally block reads it to decide on deletion and on what to add to CHKCNT.
            OUTCNT = 0
            OBJDR = DBC.ExecuteSql2(SQL)

            ' With no rows the loop is skipped and OUTCNT stays 0, which leads to the file being
            ' deleted below.
            If OBJDR.HasRows = True Then

                Do Until OBJDR.Read() = False
                    ' The year value must convert to a Date; only its year part is used in the
                    ' key.
                    Dim 処理年度 As Date = OBJDR("tb1_年度")
                    Dim 処理年月 As String = OBJDR("tb1_年度")
                    Dim 県番号 As String = OBJDR("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this row's HCD. A result of "0" is treated the
                    ' same as an empty one, so the row's own insurer number is used instead.
                    wHCODE = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJDR("tb1_保険者番号"))
                    If wHCODE = "0" Then
                        wHCODE = ""
                    End If
                    ' Val followed by the "000" format pads the code to three digits. With OLDHCD
                    ' "0" and insurer number 7 the code is "007"; with OLDHCD "45" it is "045",
                    ' whatever the insurer number is.
                    Dim 組合コード As String = Val(CStr(If(wHCODE <> "", wHCODE, OBJDR("tb1_保険者番号")))).ToString("000")
                    buf = ""
                    ' The key is the record type, the two-digit year, the two-digit prefecture and
                    ' the three-digit code inside one pair of quotes. For year 2023, prefecture 5
                    ' and code "007" it reads "023012305007".
                    buf &= """" & "02301" & 処理年度.ToString("yyyy").Substring(2, 2)
                    buf &= Val(OBJDR("tb1_都道府県番号")).ToString("00")
                    buf &= 組合コード
                    buf &= """"

                    ' Value columns follow unquoted, in the order they were selected, each turned
                    ' into text by the concatenation.
                    buf &= "," & OBJDR("tb1_H011")
                    buf &= "," & OBJDR("tb1_H012")
                    buf &= "," & OBJDR("tb1_H013")
                    buf &= "," & OBJDR("tb1_H014")
                    buf &= "," & OBJDR("tb1_H015")
                    buf &= "," & OBJDR("tb1_H016")
                    buf &= "," & OBJDR("tb1_H017")
                    buf &= "," & OBJDR("tb1_H018")
                    buf &= "," & OBJDR("tb1_H019")
                    buf &= "," & OBJDR("tb1_H020")
                    buf &= "," & OBJDR("tb1_H022")

                    ' The whole line passes through CNM_CUT before it is written, and OUTCNT
                    ' counts each written line.
                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1

                Loop
            End If
            ' This is the normal close. Clearing 開始 afterwards stops the Finally block from
            ' closing the writer a second time.
            sw.Close()
            開始 = False
        Catch ex As Exception
            ' Wraps any error with the function name so the caller can tell which record type
            ' failed; the original exception is kept as the inner exception.
            Throw New Exception("基FD02301 " & ex.Message, ex)
        Finally
            ' This is true only when the Try exited by an exception before the normal close.
            If 開始 = True Then
                sw.Close()
            End If

            ' Because this function truncated the file, zero written rows means the file holds
            ' nothing, so it is deleted. Otherwise OUTCNT is added to the running CHKCNT total.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed whether or not the loop completed.
            If OBJDR IsNot Nothing Then
                OBJDR.Dispose()
            End If
        End Try

        基FD02301 = True
    End Function

    ''' <summary>
    ''' Writes record type 02302: two fixed zero fields, then columns H023 to H030 and H041. The
    ''' lines are appended to pPATH after those of the earlier record types.
    ''' </summary>
    Public Function 基FD02302(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim mcnt As Integer
        Dim OBJDR As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wHCODE As String = ""
        Dim buf As String = ""
        Dim 開始 As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H023 As tb1_H023"
        SQL &= ",tb1.H024 As tb1_H024"
        SQL &= ",tb1.H025 As tb1_H025"
        SQL &= ",tb1.H026 As tb1_H026"
        SQL &= ",tb1.H027 As tb1_H027"
        SQL &= ",tb1.H028 As tb1_H028"
        SQL &= ",tb1.H029 As tb1_H029"
        SQL &= ",tb1.H030 As tb1_H030"
        SQL &= ",tb1.H041 As tb1_H041"
        SQL &= " from 様式23H0 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02302 = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' Append is True, so lines already written by 基FD02301 stay in the file and these lines
        ' follow them.
        Dim sw As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        開始 = True
        Try

            OUTCNT = 0
            ' The query, master lookup and key layout match 基FD02301; only the type literal and
            ' the value columns differ.
            OBJDR = DBC.ExecuteSql2(SQL)

            If OBJDR.HasRows = True Then

                Do Until OBJDR.Read() = False
                    Dim 処理年度 As Date = OBJDR("tb1_年度")
                    Dim 処理年月 As String = OBJDR("tb1_年度")
                    Dim 県番号 As String = OBJDR("tb1_都道府県番号")
                    wHCODE = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJDR("tb1_保険者番号"))
                    If wHCODE = "0" Then
                        wHCODE = ""
                    End If
                    Dim 組合コード As String = Val(CStr(If(wHCODE <> "", wHCODE, OBJDR("tb1_保険者番号")))).ToString("000")
                    buf = ""
                    ' For year 2023, prefecture 13 and code "012", the key reads "023022313012".
                    buf &= """" & "02302" & 処理年度.ToString("yyyy").Substring(2, 2)
                    buf &= Val(OBJDR("tb1_都道府県番号")).ToString("00")
                    buf &= 組合コード
                    buf &= """"

                    ' Every 02302 line carries two constant 0 fields before the H023 value,
                    ' whatever the row holds.
                    buf &= "," & 0 'H031
                    buf &= "," & 0 'H041
                    buf &= "," & OBJDR("tb1_H023")
                    buf &= "," & OBJDR("tb1_H024")
                    buf &= "," & OBJDR("tb1_H025")
                    buf &= "," & OBJDR("tb1_H026")
                    buf &= "," & OBJDR("tb1_H027")
                    buf &= "," & OBJDR("tb1_H028")
                    buf &= "," & OBJDR("tb1_H029")
                    buf &= "," & OBJDR("tb1_H030")
                    buf &= "," & OBJDR("tb1_H041")

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1

                Loop
            End If
            sw.Close()
            開始 = False
        Catch ex As Exception
            Throw New Exception("基FD02302 " & ex.Message, ex)
        Finally
            If 開始 = True Then
                sw.Close()
            End If

            ' Because the file was opened for append, zero rows here does not mean an empty file.
            ' It is deleted only when it also has length 0, so records from earlier calls survive.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If OBJDR IsNot Nothing Then
                OBJDR.Dispose()
            End If
        End Try

        基FD02302 = True
    End Function

    ''' <summary>
    ''' Writes record type 02303 with columns H056 to H060, appended to pPATH. It follows the same
    ''' query, key and cleanup steps as 基FD02302.
    ''' </summary>
    Public Function 基FD02303(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim mcnt As Integer
        Dim OBJDR As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wHCODE As String = ""
        Dim buf As String = ""
        Dim 開始 As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H056 As tb1_H056"
        SQL &= ",tb1.H057 As tb1_H057"
        SQL &= ",tb1.H058 As tb1_H058"
        SQL &= ",tb1.H059 As tb1_H059"
        SQL &= ",tb1.H060 As tb1_H060"
        SQL &= " from 様式23H0 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02303 = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        開始 = True
        Try

            OUTCNT = 0
            OBJDR = DBC.ExecuteSql2(SQL)

            If OBJDR.HasRows = True Then

                Do Until OBJDR.Read() = False
                    Dim 処理年度 As Date = OBJDR("tb1_年度")
                    Dim 処理年月 As String = OBJDR("tb1_年度")
                    Dim 県番号 As String = OBJDR("tb1_都道府県番号")
                    wHCODE = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJDR("tb1_保険者番号"))
                    If wHCODE = "0" Then
                        wHCODE = ""
                    End If
                    Dim 組合コード As String = Val(CStr(If(wHCODE <> "", wHCODE, OBJDR("tb1_保険者番号")))).ToString("000")
                    buf = ""
                    ' Only the "02303" literal differs in the key; the year, prefecture and code
                    ' parts are built as in the other record types.
                    buf &= """" & "02303" & 処理年度.ToString("yyyy").Substring(2, 2)
                    buf &= Val(OBJDR("tb1_都道府県番号")).ToString("00")
                    buf &= 組合コード
                    buf &= """"

                    buf &= "," & OBJDR("tb1_H056")
                    buf &= "," & OBJDR("tb1_H057")
                    buf &= "," & OBJDR("tb1_H058")
                    buf &= "," & OBJDR("tb1_H059")
                    buf &= "," & OBJDR("tb1_H060")

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1

                Loop
            End If
            sw.Close()
            開始 = False
        Catch ex As Exception
            Throw New Exception("基FD02303 " & ex.Message, ex)
        Finally
            If 開始 = True Then
                sw.Close()
            End If

            ' The file is deleted only when no rows were written and it is still empty, which
            ' keeps lines appended by earlier record types.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If OBJDR IsNot Nothing Then
                OBJDR.Dispose()
            End If
        End Try

        基FD02303 = True
    End Function

    ''' <summary>
    ''' Writes record type 02304 with H071 followed by H078 to H080, appended to pPATH.
    ''' </summary>
    Public Function 基FD02304(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim mcnt As Integer
        Dim OBJDR As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wHCODE As String = ""
        Dim buf As String = ""
        Dim 開始 As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H071 As tb1_H071"
        SQL &= ",tb1.H078 As tb1_H078"
        SQL &= ",tb1.H079 As tb1_H079"
        SQL &= ",tb1.H080 As tb1_H080"
        SQL &= " from 様式23H0 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02304 = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        開始 = True
        Try

            OUTCNT = 0
            OBJDR = DBC.ExecuteSql2(SQL)

            If OBJDR.HasRows = True Then

                Do Until OBJDR.Read() = False
                    Dim 処理年度 As Date = OBJDR("tb1_年度")
                    Dim 処理年月 As String = OBJDR("tb1_年度")
                    Dim 県番号 As String = OBJDR("tb1_都道府県番号")
                    wHCODE = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJDR("tb1_保険者番号"))
                    If wHCODE = "0" Then
                        wHCODE = ""
                    End If
                    Dim 組合コード As String = Val(CStr(If(wHCODE <> "", wHCODE, OBJDR("tb1_保険者番号")))).ToString("000")
                    buf = ""
                    buf &= """" & "02304" & 処理年度.ToString("yyyy").Substring(2, 2)
                    buf &= Val(OBJDR("tb1_都道府県番号")).ToString("00")
                    buf &= 組合コード
                    buf &= """"

                    buf &= "," & OBJDR("tb1_H071")
                    ' Fix drops the fraction toward zero, so 12.7 is written as 12 and -3.5 as -3.
                    ' H071 is written exactly as read.
                    buf &= "," & Fix(OBJDR("tb1_H078"))
                    buf &= "," & Fix(OBJDR("tb1_H079"))
                    buf &= "," & Fix(OBJDR("tb1_H080"))

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1

                Loop
            End If
            sw.Close()
            開始 = False
        Catch ex As Exception
            Throw New Exception("基FD02304 " & ex.Message, ex)
        Finally
            If 開始 = True Then
                sw.Close()
            End If

            ' Zero rows together with an empty file leads to deletion; in every other case OUTCNT,
            ' possibly 0, is added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If OBJDR IsNot Nothing Then
                OBJDR.Dispose()
            End If
        End Try

        基FD02304 = True
    End Function

    ''' <summary>
    ''' Writes record type 02305 with H081 followed by H088 to H090, appended to pPATH. It mirrors
    ''' 基FD02304 with different columns.
    ''' </summary>
    Public Function 基FD02305(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim mcnt As Integer
        Dim OBJDR As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wHCODE As String = ""
        Dim buf As String = ""
        Dim 開始 As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H081 As tb1_H081"
        SQL &= ",tb1.H088 As tb1_H088"
        SQL &= ",tb1.H089 As tb1_H089"
        SQL &= ",tb1.H090 As tb1_H090"
        SQL &= " from 様式23H0 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02305 = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As IO.StreamWriter = New IO.StreamWriter(pPATH, True, enc)
        開始 = True
        Try

            OUTCNT = 0
            OBJDR = DBC.ExecuteSql2(SQL)

            If OBJDR.HasRows = True Then

                Do Until OBJDR.Read() = False
                    Dim 処理年度 As Date = OBJDR("tb1_年度")
                    Dim 処理年月 As String = OBJDR("tb1_年度")
                    Dim 県番号 As String = OBJDR("tb1_都道府県番号")
                    wHCODE = Refer("保険者マスタ", "OLDHCD", "HCD=" & OBJDR("tb1_保険者番号"))
                    If wHCODE = "0" Then
                        wHCODE = ""
                    End If
                    Dim 組合コード As String = Val(CStr(If(wHCODE <> "", wHCODE, OBJDR("tb1_保険者番号")))).ToString("000")
                    buf = ""
                    ' For year 2023, prefecture 13 and code "012", the key reads "023052313012".
                    buf &= """" & "02305" & 処理年度.ToString("yyyy").Substring(2, 2)
                    buf &= Val(OBJDR("tb1_都道府県番号")).ToString("00")
                    buf &= 組合コード
                    buf &= """"

                    buf &= "," & OBJDR("tb1_H081")
                    ' As in 基FD02304, Fix truncates toward zero, so 99.9 becomes 99 and -0.4
                    ' becomes 0.
                    buf &= "," & Fix(OBJDR("tb1_H088"))
                    buf &= "," & Fix(OBJDR("tb1_H089"))
                    buf &= "," & Fix(OBJDR("tb1_H090"))

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1

                Loop
            End If
            sw.Close()
            開始 = False
        Catch ex As Exception
            Throw New Exception("基FD02305 " & ex.Message, ex)
        Finally
            If 開始 = True Then
                sw.Close()
            End If

            ' Lines from earlier record types keep the file in place even when this call wrote
            ' nothing.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If OBJDR IsNot Nothing Then
                OBJDR.Dispose()
            End If
        End Try

        基FD02305 = True
    End Function

End Class
