' Five functions export one fiscal year's values for one prefecture number and insurer number,
' appending comma-separated lines to the file at pPATH in code page 932 (Shift-JIS). Each function
' builds a SELECT whose column names are a fixed prefix plus pINDX as two digits. It reads the
' rows through DBC.ExecuteSql2 and maps the insurer number through Refer on 保険者マスタ. It then writes
' one line per row after passing it through CNM_CUT. All five share the class fields OUTCNT, which
' each call resets and uses to count its own lines, and CHKCNT, which gathers those counts across
' calls. Every function returns True when it completes and reports any failure as an exception
' prefixed with its own name.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Odbc
Imports System.Text
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Reads the H023xx to H026xx block of 様式21HF12, where xx is pINDX. Each column is aliased to a
    ''' fixed name such as tb1_H023, so the row-writing code stays the same whatever pINDX is. For
    ''' example, pINDX=3 reads H02303 through H02603.
    ''' </summary>
    Public Function 基FD021F102(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, _
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WT As String = ""
        Dim WW_ERR As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' ToString("00") pads to two digits, so 3 becomes "03" and 12 stays "12". A pINDX of 100
        ' or more gives three digits and therefore a different column name.
        SQL &= ",tb1.H023" & pINDX.ToString("00") & " As tb1_H023"
        SQL &= ",tb1.H024" & pINDX.ToString("00") & " As tb1_H024"
        SQL &= ",tb1.H025" & pINDX.ToString("00") & " As tb1_H025"
        SQL &= ",tb1.H026" & pINDX.ToString("00") & " As tb1_H026"
        SQL &= " from 様式21HF12 As tb1 "
        ' The year is sent as a quoted string with single quotes doubled. The prefecture and
        ' insurer numbers pass through Val, so "13abc" becomes 13 and text with no leading digits
        ' becomes 0.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False
        Dim WW_ENC As Encoding = Encoding.GetEncoding(932)
        ' The writer opens in append mode, creating the file if it is absent. Because this happens
        ' before the Try, a failure to open throws before OUTCNT is reset and before the Finally
        ' block can run. WW_ERR is raised right after opening so that the Finally closes the
        ' writer if anything fails before the normal Close.
        Dim WW_SW As New StreamWriter(pPATH, True, WW_ENC)
        WW_ERR = True
        Try
            ' OUTCNT is shared by all five functions. Resetting it here makes the Finally block's
            ' empty-file test and CHKCNT update count only this call's lines.
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read
                    ' With Option Strict Off, the 年度 value is converted implicitly to DateTime.
                    ' Only its year is used below, and a value that cannot convert throws and is
                    ' rethrown wrapped.
                    Dim FD_NEN As DateTime = dr("tb1_年度")
                    Dim FD_APPYM As String = CStr(dr("tb1_年度"))
                    Dim FD_TOD As String = CStr(dr("tb1_都道府県番号"))
                    ' Refer fetches OLDHCD for this insurer from 保険者マスタ. A result of "0" counts as
                    ' no value, so the row's own insurer number is used instead.
                    Dim FD_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If FD_HCD = "0" Then
                        FD_HCD = ""
                    End If
                    ' Val followed by "000" pads the code to three digits. An OLDHCD of "45"
                    ' becomes "045", and a missing OLDHCD with insurer number 7 becomes "007".
                    ' Codes of 1000 or more keep four digits.
                    Dim WW_HCD As String = Val(CStr(If(FD_HCD <> "", FD_HCD, dr("tb1_保険者番号")))).ToString("000")

                    '基本ファイル
                    Dim WW_行 As String = p行.ToString("00")
                    WT = ""
                    ' The quoted key is "1F1", then p行 as two digits, the last two digits of the
                    ' year, the prefecture as two digits and the insurer code as three digits.
                    ' With p行=2, year 2019, prefecture 13 and code "045", the key is
                    ' "1F1021913045".
                    WT &= """" & "1F1" & WW_行 & FD_NEN.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WW_HCD & """"
                    ' Three literal zero fields always sit between the key and the selected
                    ' values.
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & dr("tb1_H023")
                    WT &= "," & dr("tb1_H024")
                    WT &= "," & dr("tb1_H025")
                    WT &= "," & dr("tb1_H026")
                    ' The whole line passes through CNM_CUT before it is written. OUTCNT is
                    ' incremented only after the write returns.
                    WW_SW.WriteLine(CNM_CUT(WT))

                    OUTCNT += 1
                Loop
            End If

            ' Closing flushes the buffered lines to disk. Clearing WW_ERR afterwards keeps the
            ' Finally block from closing the writer a second time.
            WW_SW.Close()
            WW_ERR = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is prefixed
            ' with the function name. The Finally block still runs before the exception leaves the
            ' function.
            Throw New Exception("基FD021F102 " & ex.Message, ex)
        Finally
            ' The writer is closed before the length check and the delete below. This makes the
            ' file length reflect the flushed lines and releases the handle so File.Delete can
            ' succeed.
            If WW_ERR = True Then WW_SW.Close()
            ' A file left empty by this call is deleted; lines earlier calls appended to it stay.
            ' Otherwise the rows written, including those before a failure, are added to CHKCNT.
            If (OUTCNT = 0 And File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is still Nothing if ExecuteSql2 threw, so it is disposed only when it was
            ' obtained.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        ' Control reaches this point only when nothing was thrown, so the function never returns
        ' False.
        RTN = True
        Return RTN

    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD021F102 but reads the H093xx to H096xx block of 様式21HF13. The
    ''' record key is built the same way, from p行, year, prefecture and insurer.
    ''' </summary>
    Public Function 基FD021F103(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, _
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WT As String = ""
        Dim WW_ERR As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQL &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQL &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQL &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQL &= " from 様式21HF13 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False
        Dim WW_ENC As Encoding = Encoding.GetEncoding(932)
        ' As in the other functions, an append-mode open failure throws before the Try, leaving
        ' OUTCNT and CHKCNT untouched.
        Dim WW_SW As New StreamWriter(pPATH, True, WW_ENC)
        WW_ERR = True
        Try
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read
                    ' The same implicit DateTime conversion applies here. A 年度 value that is not a
                    ' date fails the row and ends the export.
                    Dim FD_NEN As DateTime = dr("tb1_年度")
                    Dim FD_APPYM As String = CStr(dr("tb1_年度"))
                    Dim FD_TOD As String = CStr(dr("tb1_都道府県番号"))
                    Dim FD_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If FD_HCD = "0" Then
                        FD_HCD = ""
                    End If
                    Dim WW_HCD As String = Val(CStr(If(FD_HCD <> "", FD_HCD, dr("tb1_保険者番号")))).ToString("000")

                    '基本ファイル
                    Dim WW_行 As String = p行.ToString("00")
                    WT = ""
                    WT &= """" & "1F1" & WW_行 & FD_NEN.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WW_HCD & """"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & dr("tb1_H093")
                    WT &= "," & dr("tb1_H094")
                    WT &= "," & dr("tb1_H095")
                    WT &= "," & dr("tb1_H096")
                    ' Lines already written are kept even if a later row fails, because the
                    ' Finally block closes and flushes the writer.
                    WW_SW.WriteLine(CNM_CUT(WT))

                    OUTCNT += 1
                Loop
            End If

            WW_SW.Close()
            WW_ERR = False

        Catch ex As Exception
            Throw New Exception("基FD021F103 " & ex.Message, ex)
        Finally
            If WW_ERR = True Then WW_SW.Close()
            ' A file left empty by this call is deleted; otherwise the rows written are added
            ' to CHKCNT.
            If (OUTCNT = 0 And File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        RTN = True
        Return RTN

    End Function

    ''' <summary>
    ''' Joins 様式21HF12 with 様式21HF1 on year, prefecture and insurer. Each line carries eight tb1
    ''' values (H053xx to H060xx) followed by H041xx from 様式21HF1, all after the three zero fields.
    ''' </summary>
    Public Function 基FD021F104(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, _
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WT As String = ""
        Dim WW_ERR As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        SQL &= ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        SQL &= ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        SQL &= ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQL &= ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQL &= ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQL &= ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQL &= ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQL &= ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        SQL &= " from 様式21HF12 As tb1 "
        ' Because this is an inner join, a 様式21HF12 row with no matching 様式21HF1 row produces no
        ' line. A row with several matches produces one line per match.
        SQL &= " inner join 様式21HF1 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The ORDER BY columns are qualified with tb1 because both joined tables have columns with
        ' these names, and unqualified names would be ambiguous.
        SQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        RTN = False
        Dim WW_ENC As Encoding = Encoding.GetEncoding(932)
        Dim WW_SW As New StreamWriter(pPATH, True, WW_ENC)
        WW_ERR = True
        Try
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read
                    Dim FD_NEN As DateTime = dr("tb1_年度")
                    Dim FD_APPYM As String = CStr(dr("tb1_年度"))
                    Dim FD_TOD As String = CStr(dr("tb1_都道府県番号"))
                    Dim FD_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If FD_HCD = "0" Then
                        FD_HCD = ""
                    End If
                    Dim WW_HCD As String = Val(CStr(If(FD_HCD <> "", FD_HCD, dr("tb1_保険者番号")))).ToString("000")

                    '基本ファイル
                    Dim WW_行 As String = p行.ToString("00")
                    WT = ""
                    ' The key uses only tb1 columns, so the joined table adds data but never
                    ' changes the key.
                    WT &= """" & "1F1" & WW_行 & FD_NEN.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WW_HCD & """"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & dr("tb1_H053")
                    WT &= "," & dr("tb1_H054")
                    WT &= "," & dr("tb1_H055")
                    WT &= "," & dr("tb1_H056")
                    WT &= "," & dr("tb1_H057")
                    WT &= "," & dr("tb1_H058")
                    WT &= "," & dr("tb1_H059")
                    WT &= "," & dr("tb1_H060")
                    ' The 様式21HF1 value is always the last field, following the eight 様式21HF12
                    ' values.
                    WT &= "," & dr("tb2_H041")
                    WW_SW.WriteLine(CNM_CUT(WT))

                    OUTCNT += 1
                Loop
            End If

            WW_SW.Close()
            WW_ERR = False

        Catch ex As Exception
            Throw New Exception("基FD021F104 " & ex.Message, ex)
        Finally
            If WW_ERR = True Then WW_SW.Close()
            ' A file left empty by this call is deleted; otherwise the rows written are added
            ' to CHKCNT.
            If (OUTCNT = 0 And File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                ' With the join, a missing 様式21HF1 row can leave the file empty. In that case the
                ' file is deleted here just as when 様式21HF12 has no row.
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        RTN = True
        Return RTN

    End Function

    ''' <summary>
    ''' Reads the H063xx to H066xx block from the same table as 基FD021F102, 様式21HF12, with the same
    ''' key and line layout.
    ''' </summary>
    Public Function 基FD021F105(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, _
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WT As String = ""
        Dim WW_ERR As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H063" & pINDX.ToString("00") & " As tb1_H063"
        SQL &= ",tb1.H064" & pINDX.ToString("00") & " As tb1_H064"
        SQL &= ",tb1.H065" & pINDX.ToString("00") & " As tb1_H065"
        SQL &= ",tb1.H066" & pINDX.ToString("00") & " As tb1_H066"
        SQL &= " from 様式21HF12 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False
        Dim WW_ENC As Encoding = Encoding.GetEncoding(932)
        Dim WW_SW As New StreamWriter(pPATH, True, WW_ENC)
        WW_ERR = True
        Try
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read
                    Dim FD_NEN As DateTime = dr("tb1_年度")
                    Dim FD_APPYM As String = CStr(dr("tb1_年度"))
                    Dim FD_TOD As String = CStr(dr("tb1_都道府県番号"))
                    Dim FD_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If FD_HCD = "0" Then
                        FD_HCD = ""
                    End If
                    ' As in the other functions, insurer numbers of up to three digits are
                    ' zero-padded for the key.
                    Dim WW_HCD As String = Val(CStr(If(FD_HCD <> "", FD_HCD, dr("tb1_保険者番号")))).ToString("000")

                    '基本ファイル
                    Dim WW_行 As String = p行.ToString("00")
                    WT = ""
                    WT &= """" & "1F1" & WW_行 & FD_NEN.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WW_HCD & """"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & dr("tb1_H063")
                    WT &= "," & dr("tb1_H064")
                    WT &= "," & dr("tb1_H065")
                    WT &= "," & dr("tb1_H066")
                    ' The line has eight fields: the quoted key, three zeros and four values.
                    WW_SW.WriteLine(CNM_CUT(WT))

                    OUTCNT += 1
                Loop
            End If

            WW_SW.Close()
            WW_ERR = False

        Catch ex As Exception
            Throw New Exception("基FD021F105 " & ex.Message, ex)
        Finally
            If WW_ERR = True Then WW_SW.Close()
            ' A file left empty by this call is deleted; otherwise the rows written are added
            ' to CHKCNT.
            If (OUTCNT = 0 And File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT accumulates across calls and is never reset by these functions. Any reset
                ' must therefore happen in the caller before a run.
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        RTN = True
        Return RTN

    End Function

    ''' <summary>
    ''' Reads the H113xx to H116xx block from 様式21HF13, the same table as 基FD021F103, and writes the
    ''' same four-value line layout.
    ''' </summary>
    Public Function 基FD021F106(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, _
                                 ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RTN As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WT As String = ""
        Dim WW_ERR As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H113" & pINDX.ToString("00") & " As tb1_H113"
        SQL &= ",tb1.H114" & pINDX.ToString("00") & " As tb1_H114"
        SQL &= ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQL &= ",tb1.H116" & pINDX.ToString("00") & " As tb1_H116"
        SQL &= " from 様式21HF13 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
               "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "" & _
               "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False
        Dim WW_ENC As Encoding = Encoding.GetEncoding(932)
        Dim WW_SW As New StreamWriter(pPATH, True, WW_ENC)
        WW_ERR = True
        Try
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQL)
            If dr.HasRows Then
                Do While dr.Read
                    Dim FD_NEN As DateTime = dr("tb1_年度")
                    Dim FD_APPYM As String = CStr(dr("tb1_年度"))
                    Dim FD_TOD As String = CStr(dr("tb1_都道府県番号"))
                    Dim FD_HCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If FD_HCD = "0" Then
                        FD_HCD = ""
                    End If
                    Dim WW_HCD As String = Val(CStr(If(FD_HCD <> "", FD_HCD, dr("tb1_保険者番号")))).ToString("000")

                    '基本ファイル
                    Dim WW_行 As String = p行.ToString("00")
                    WT = ""
                    ' p行 is formatted with "00", so values of 100 or more lengthen the key by one
                    ' digit.
                    WT &= """" & "1F1" & WW_行 & FD_NEN.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WW_HCD & """"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & "0"
                    WT &= "," & dr("tb1_H113")
                    WT &= "," & dr("tb1_H114")
                    WT &= "," & dr("tb1_H115")
                    WT &= "," & dr("tb1_H116")
                    WW_SW.WriteLine(CNM_CUT(WT))

                    OUTCNT += 1
                Loop
            End If

            WW_SW.Close()
            WW_ERR = False

        Catch ex As Exception
            ' The wrapped message names this function, which identifies which record block failed
            ' when several are exported to one file.
            Throw New Exception("基FD021F106 " & ex.Message, ex)
        Finally
            If WW_ERR = True Then WW_SW.Close()
            ' A file left empty by this call is deleted; otherwise the rows written are added
            ' to CHKCNT.
            If (OUTCNT = 0 And File.Exists(pPATH) = True) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file handling so that its cleanup runs even when
            ' closing or deleting the file has already completed.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        ' RTN is set only after the Try block completes without an exception.
        RTN = True
        Return RTN

    End Function

End Class
