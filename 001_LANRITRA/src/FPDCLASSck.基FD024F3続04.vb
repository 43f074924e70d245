' Exports rows of the 様式24HF032N table for one year, prefecture number and insurer number as
' comma-separated lines appended to a text file in code page 932. Each method builds its own
' SELECT, reads the rows through DBC.ExecuteSql2, and writes one line per row that starts with a
' quoted key and passes through CNM_CUT. 続04 and 続05 pick four columns of group pINDX and put p行
' into the key, while 続06 writes only the input flag under a fixed key. All three share OUTCNT,
' reset at each call, and CHKCNT, which adds up the rows from every call.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.UI


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one line per matching row with the H091, H098, H099 and H100 columns of group pINDX.
    ''' It returns True when it finishes; otherwise it throws an exception whose message starts with
    ''' the method name.
    ''' </summary>
    Public Function 基FD024F3続04(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F3続04 = False

        Dim iRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strOUT As String = ""

        Dim W_HCD As String = ""
        Dim sw_OPEN As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is zero-padded to two digits and added to the column stem, so pINDX 5 reads
        ' H09105; values of 100 or more keep all their digits, as in H091100.
        strSQL = strSQL & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        strSQL = strSQL & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        strSQL = strSQL & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        strSQL = strSQL & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        strSQL = strSQL & " from 様式24HF032N As tb1 "
        ' Only the year is quoted, with any single quotes doubled. The prefecture and insurer
        ' numbers go through Val, so "07" becomes 7 and text with no leading digits becomes 0.
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim euc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened in append mode before the Try, so a failure to open it is not wrapped
        ' with the method name and leaves OUTCNT and CHKCNT as they were.
        Dim hWriter As New StreamWriter(pPATH, True, euc)
        sw_OPEN = True

        Try
            ' Resetting here matters because Finally reads the count, so rows from an earlier call
            ' never reach this call's CHKCNT total or its delete check.
            OUTCNT = 0
            iRd = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped and OUTCNT stays 0, which lets Finally remove a
            ' file this call left empty.
            If iRd.HasRows() Then
                Do Until iRd.Read = False
                    ' The year column must convert to Date; a value that cannot convert throws
                    ' here, and the Catch wraps that exception.
                    Dim D_年度 As Date = iRd("tb1_年度")
                    Dim S_年度 As String = iRd("tb1_年度")
                    Dim S_都道府県番号 As String = iRd("tb1_都道府県番号")

                    ' A lookup result of "0" is treated like an empty one, so the row's own
                    ' insurer number is used instead.
                    W_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & iRd("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    ' Val followed by the "000" format pads to three digits, so insurer 45 becomes
                    ' "045". Numbers over 999 keep all their digits and make the key longer.
                    Dim S_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, iRd("tb1_保険者番号")))).ToString("000")


                    Dim W_行 As String = p行.ToString("00")
                    strOUT = ""
                    ' The key is "4F7", the two-digit row, the last two digits of the year, the
                    ' two-digit prefecture and the three-digit insurer. With p行 3, prefecture 7
                    ' and insurer 45, the key is "4F703", then the two year digits, then "07045".
                    strOUT = strOUT & """" & "4F7" & W_行 & D_年度.ToString("yyyy").Substring(2, 2) & Val(iRd("tb1_都道府県番号")).ToString("00") & S_保険者番号 & """"
                    strOUT = strOUT & "," & 0 'データ区分
                    strOUT = strOUT & "," & iRd("tb1_H091")
                    strOUT = strOUT & "," & iRd("tb1_H098")
                    strOUT = strOUT & "," & iRd("tb1_H099")
                    strOUT = strOUT & "," & iRd("tb1_H100")

                    hWriter.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here on success sets sw_OPEN to false so Finally does not close the writer
            ' again, and the length that Finally checks then includes all flushed output.
            hWriter.Close()
            sw_OPEN = False

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the Finally block still runs
            ' before the new exception propagates.
            Throw New Exception("基FD024F3続04 " + ex.Message, ex)
        Finally
            If sw_OPEN = True Then
                hWriter.Close()
            End If
            ' When this call writes no rows, the file at pPATH is deleted only while it is empty, so
            ' anything it held before this call is kept. If a failure comes after some rows were
            ' written, those rows stay in the file and are still added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' If ExecuteSql2 threw, iRd is still Nothing, and this check skips Dispose in that
            ' case.
            If iRd IsNot Nothing Then
                iRd.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as 続04 but selects the H101, H108, H109 and H110 columns of group
    ''' pINDX.
    ''' </summary>
    Public Function 基FD024F3続05(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F3続05 = False

        Dim iRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strOUT As String = ""

        Dim W_HCD As String = ""
        Dim sw_OPEN As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        strSQL = strSQL & ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        strSQL = strSQL & ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        strSQL = strSQL & ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"
        strSQL = strSQL & " from 様式24HF032N As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim euc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim hWriter As New StreamWriter(pPATH, True, euc)
        sw_OPEN = True

        Try
            OUTCNT = 0
            iRd = DBC.ExecuteSql2(strSQL)
            If iRd.HasRows() Then
                Do Until iRd.Read = False
                    Dim D_年度 As Date = iRd("tb1_年度")
                    Dim S_年度 As String = iRd("tb1_年度")
                    Dim S_都道府県番号 As String = iRd("tb1_都道府県番号")

                    W_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & iRd("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim S_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, iRd("tb1_保険者番号")))).ToString("000")


                    Dim W_行 As String = p行.ToString("00")
                    strOUT = ""
                    strOUT = strOUT & """" & "4F7" & W_行 & D_年度.ToString("yyyy").Substring(2, 2) & Val(iRd("tb1_都道府県番号")).ToString("00") & S_保険者番号 & """"
                    strOUT = strOUT & "," & 0 'データ区分
                    strOUT = strOUT & "," & iRd("tb1_H101")
                    strOUT = strOUT & "," & iRd("tb1_H108")
                    strOUT = strOUT & "," & iRd("tb1_H109")
                    strOUT = strOUT & "," & iRd("tb1_H110")

                    hWriter.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            hWriter.Close()
            sw_OPEN = False

        Catch ex As Exception
            Throw New Exception("基FD024F3続05 " + ex.Message, ex)
        Finally
            If sw_OPEN = True Then
                hWriter.Close()
            End If
            ' Uses the same rule as 続04: a file this call left empty is removed, and otherwise
            ' this call's rows are added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If iRd IsNot Nothing Then
                iRd.Dispose()
            End If
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Writes one line per matching row that holds only the key and the input flag, so it takes no
    ''' column group or row parameter.
    ''' </summary>
    Public Function 基FD024F3続06(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD024F3続06 = False

        Dim iRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strOUT As String = ""

        Dim W_HCD As String = ""
        Dim sw_OPEN As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        strSQL = strSQL & ",tb1.入力フラグ As tb1_入力フラグ"
        strSQL = strSQL & " from 様式24HF032N As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim euc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim hWriter As New StreamWriter(pPATH, True, euc)
        sw_OPEN = True

        Try
            OUTCNT = 0
            iRd = DBC.ExecuteSql2(strSQL)
            If iRd.HasRows() Then
                Do Until iRd.Read = False
                    Dim D_年度 As Date = iRd("tb1_年度")
                    Dim S_年度 As String = iRd("tb1_年度")
                    Dim S_都道府県番号 As String = iRd("tb1_都道府県番号")

                    W_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & iRd("tb1_保険者番号"))
                    If W_HCD = "0" Then
                        W_HCD = ""
                    End If
                    Dim S_保険者番号 As String = Val(CStr(If(W_HCD <> "", W_HCD, iRd("tb1_保険者番号")))).ToString("000")


                    strOUT = ""
                    ' The row part of the key is fixed at 21. With prefecture 7 and insurer 45,
                    ' the key is "4F721", then the two year digits, then "07045".
                    strOUT = strOUT & """" & "4F721" & D_年度.ToString("yyyy").Substring(2, 2) & Val(iRd("tb1_都道府県番号")).ToString("00") & S_保険者番号 & """"
                    strOUT = strOUT & "," & iRd("tb1_入力フラグ")

                    hWriter.WriteLine(CNM_CUT(strOUT))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            hWriter.Close()
            sw_OPEN = False

        Catch ex As Exception
            Throw New Exception("基FD024F3続06 " + ex.Message, ex)
        Finally
            If sw_OPEN = True Then
                hWriter.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If iRd IsNot Nothing Then
                iRd.Dispose()
            End If
        End Try

        Return True
    End Function

End Class
