' Moves one fiscal year's figures between work data and report tables. 基024F43国入 writes selected
' records of the 様式24HF043WK work array back into 様式24HF043. The three 基FD024F4続 methods each read
' one prefecture and insurer from 様式24HF04N, 様式24HF042N or 様式24HF043N, and append one
' comma-separated line per row to a Shift_JIS file. The export methods share the class fields
' OUTCNT and CHKCNT: each resets OUTCNT, counts its own lines and adds them to CHKCNT, so repeated
' calls on one path build a single file and a running total. All SQL is built by concatenation,
' with the year quote-escaped and numeric keys passed through Val.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Text
Imports System

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False only when the work array is Nothing. Otherwise it returns True once every
    ''' usable record has been handled, whether or not any UPDATE ran. Any failure, including a
    ''' pﾈﾝﾄﾞ that Date.Parse cannot read, is rethrown with the method name in front of the message.
    ''' </summary>
    Public Function 基024F43国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim wRtn As Boolean = False

        Try

            If 様式24HF043WK Is Nothing Then
                wRtn = False
                Exit Try
            End If

            Dim UPDSTR As String = ""
            Dim wkstr As String
            ' Each record is one index of the array's second dimension, and its rows hold the
            ' fields: row 0 must be set, row 1 holds the prefecture code, row 2 the insurer code,
            ' row 3 an output flag, and higher rows the values to store.
            For i As Integer = 0 To 様式24HF043WK.GetLength(1) - 1
                ' The scan stops at the first record whose row 0 is Nothing or whose prefecture
                ' code is empty. Filled records must therefore sit at the start, and any filled
                ' entries after a gap are ignored.
                If 様式24HF043WK(0, i) Is Nothing Then Exit For
                If 様式24HF043WK(1, i) = "" Then Exit For

                wkstr = 様式24HF043WK(0, i)

                Dim wTCD As String
                wTCD = 様式24HF043WK(1, i)

                Dim wHCD As String
                wHCD = 様式24HF043WK(2, i)

                Dim wSEL As Double
                ' The CONTL lookup keys on the year as yyyyMMdd, so a pﾈﾝﾄﾞ of 2023/04/01 becomes
                ' NENDO='20230401'. TCD and HCD go through Val, so a blank or non-numeric code is
                ' matched as 0.
                wSEL = ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(wTCD) & " AND HCD=" & Val(wHCD), 0)

                Dim wOUT As Double
                wOUT = 様式24HF043WK(3, i)

                ' An UPDATE is issued only when both the CONTL selection flag and the record's own
                ' output flag equal 1. Any other value, such as 0 or 2, leaves the table row
                ' untouched.
                If wSEL = 1 And wOUT = 1 Then

                    Dim wDEL As String
                    Dim wSEP As String
                    wDEL = ""
                    wSEP = ""

                    ' wSEP is empty for the first assignment and a comma after it, so the SET list
                    ' starts without a leading comma. A new first column must keep that order.
                    UPDSTR = ""
                    UPDSTR = UPDSTR & "UPDATE 様式24HF043"
                    UPDSTR = UPDSTR & "   SET "
                    UPDSTR = UPDSTR & wSEP & "H17201 = " & Val(様式24HF043WK(21, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17501 = " & Val(様式24HF043WK(22, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17801 = " & Val(様式24HF043WK(23, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19201 = " & Val(様式24HF043WK(40, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19501 = " & Val(様式24HF043WK(41, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19801 = " & Val(様式24HF043WK(42, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17202 = " & Val(様式24HF043WK(60, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17502 = " & Val(様式24HF043WK(61, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17802 = " & Val(様式24HF043WK(62, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19202 = " & Val(様式24HF043WK(79, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19502 = " & Val(様式24HF043WK(80, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19802 = " & Val(様式24HF043WK(81, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17203 = " & Val(様式24HF043WK(99, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17503 = " & Val(様式24HF043WK(100, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17803 = " & Val(様式24HF043WK(101, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19203 = " & Val(様式24HF043WK(118, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19503 = " & Val(様式24HF043WK(119, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19803 = " & Val(様式24HF043WK(120, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17204 = " & Val(様式24HF043WK(138, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17504 = " & Val(様式24HF043WK(139, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H17804 = " & Val(様式24HF043WK(140, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19204 = " & Val(様式24HF043WK(157, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19504 = " & Val(様式24HF043WK(158, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H19804 = " & Val(様式24HF043WK(159, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H172I = " & Val(様式24HF043WK(176, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H175I = " & Val(様式24HF043WK(177, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H178I = " & Val(様式24HF043WK(178, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H192I = " & Val(様式24HF043WK(195, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H195I = " & Val(様式24HF043WK(196, i)) : wSEP = ","
                    UPDSTR = UPDSTR & wSEP & "H198I = " & Val(様式24HF043WK(197, i)) : wSEP = ","
                    UPDSTR = UPDSTR & " WHERE "
                    ' The table row is matched on pﾈﾝﾄﾞ as passed, with quotes doubled, not on the
                    ' yyyyMMdd form used for CONTL. The prefecture and insurer codes from rows 1
                    ' and 2 are matched as numbers. If nothing matches, the UPDATE changes nothing
                    ' and adds no row.
                    UPDSTR = UPDSTR & "年度 = '" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
                    UPDSTR = UPDSTR & " AND 都道府県番号 = " & Val(様式24HF043WK(1, i))
                    UPDSTR = UPDSTR & " AND 保険者番号 = " & Val(様式24HF043WK(2, i))

                    ' The affected-row count is not checked, so an UPDATE that matches zero rows
                    ' still ends in success.
                    Dim wCNT As Integer = DBC.ExecuteSql5(UPDSTR)

                End If
            Next

            wRtn = True

        Catch ex As Exception
            Throw New Exception("基024F43国入 " & ex.Message, ex)
        End Try

        Return wRtn

    End Function

    ''' <summary>
    ''' Appends one record line per matching row of 様式24HF04N to pPATH. It returns True whenever it
    ''' finishes. Any failure inside the query or the write loop is rethrown with the method name
    ''' prefixed, so False is never returned.
    ''' </summary>
    Public Function 基FD024F4続01(ByVal pPATH As String,
                            ByVal pINDX As Integer,
                            ByVal p行 As Integer,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dc As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim 出力ワーク As String = ""
        Dim wEncoding As System.Text.Encoding
        Dim sw As StreamWriter
        Dim Fileflg As Boolean = False
        strSQL = ""
        strSQL = strSQL & "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX picks the column set: with pINDX = 3 this reads H01003. Every column is aliased
        ' without the suffix, so the loop below reads the same names for any index.
        strSQL = strSQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        strSQL = strSQL & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        strSQL = strSQL & ",tb1.H211" & pINDX.ToString("00") & " As tb1_H211"
        strSQL = strSQL & ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        strSQL = strSQL & ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        strSQL = strSQL & ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        strSQL = strSQL & ",tb1.H212" & pINDX.ToString("00") & " As tb1_H212"
        strSQL = strSQL & ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        strSQL = strSQL & ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        strSQL = strSQL & ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        strSQL = strSQL & ",tb1.H213" & pINDX.ToString("00") & " As tb1_H213"
        strSQL = strSQL & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        strSQL = strSQL & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        strSQL = strSQL & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        strSQL = strSQL & " from 様式24HF04N As tb1 "


        ' The year is compared as text with quotes doubled. Prefecture and insurer go through Val,
        ' so a blank code filters on 0.
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                             "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続01 = False

        ' Code page 932 is Shift_JIS, so Japanese text in H010 is written in that encoding. The
        ' writer opens in append mode before the Try, so a failure to open the file is neither
        ' wrapped with the method name nor seen by the Finally block.
        wEncoding = System.Text.Encoding.GetEncoding(932)
        sw = New StreamWriter(pPATH, True, wEncoding)

        ' Fileflg stays True until the normal Close, so the Finally block closes the writer only
        ' when the loop threw.
        Fileflg = True
        Try
            ' OUTCNT is reset on every call and counts only this call's lines. If the query
            ' throws, it is still zero, so the Finally block deletes the file if it is empty.
            OUTCNT = 0
            dc = DBC.ExecuteSql2(strSQL)
            If dc.HasRows Then
                While dc.Read = True
                    ' The year column is converted to a Date for the key, so it must hold a date
                    ' value or readable date text. Only the last two digits of its year are used.
                    Dim DATE1 As Date = dc.Item("tb1_年度")
                    Dim wY1 As String = dc.Item("tb1_年度")
                    Dim wPREC1 As String = dc.Item("tb1_都道府県番号")
                    ' Any OLDHCD from 保険者マスタ other than "0" or empty replaces the insurer number
                    ' in the key; otherwise the table's own number is used. Either way Val and the
                    ' "000" format pad it, so 7 becomes 007.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim wHCD2 As String = Val(CStr(If(wHCD <> "", wHCD, dc.Item("tb1_保険者番号")))).ToString("000")
                    ' The quoted key is "4F8" followed by the two-digit p行, the two-digit year,
                    ' the two-digit prefecture and the three-digit insurer. For example, p行 5,
                    ' year 2023, prefecture 13 and insurer 7 give 4F8052313007.
                    Dim wROW As String = p行.ToString("00")
                    出力ワーク = ""
                    出力ワーク = 出力ワーク & """" & "4F8" & wROW & DATE1.ToString("yyyy").Substring(2, 2) & Val(dc.Item("tb1_都道府県番号")).ToString("00") & wHCD2 & """"
                    出力ワーク = 出力ワーク & ",""" & dc.Item("tb1_H010") & """"
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H091")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H211")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H092")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H093")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H094")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H212")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H095")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H096")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H097")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H213")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H098")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H099")
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H100")
                    ' Only the key and H010 are quoted; the other fourteen values are written as
                    ' they come. CNM_CUT is applied to the finished line before it is written.
                    sw.WriteLine(CNM_CUT(出力ワーク))
                    ' OUTCNT is raised only after WriteLine returns, so a line whose write throws
                    ' is not counted.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing here flushes the appended lines before the Finally block reads the file
            ' length. Without it, a file holding only unflushed lines could look empty.
            sw.Close()
            Fileflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F4続01 " & ex.Message, ex)
        Finally
            If Fileflg = True Then
                sw.Close()
            End If
            ' When this call wrote no line and the file at pPATH is empty, the file is deleted,
            ' so lines appended by earlier calls are kept. Otherwise this call's count is added
            ' to CHKCNT, which these methods only ever increase.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the writer is closed and the counters are
            ' settled, whether or not the loop threw.
            If dc IsNot Nothing Then dc.Dispose()
        End Try
        基FD024F4続01 = True

        Exit Function


    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD024F4続01. It reads three columns from 様式24HF042N for the chosen
    ''' pINDX and writes a line of the key plus twelve numbers.
    ''' </summary>
    Public Function 基FD024F4続02(ByVal pPATH As String,
                            ByVal pINDX As Integer,
                            ByVal p行 As Integer,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dc As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim 出力ワーク As String = ""
        Dim wEncoding As System.Text.Encoding
        Dim sw As StreamWriter
        Dim Fileflg As Boolean = False
        strSQL = ""
        strSQL = strSQL & "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' With pINDX = 12 this reads H11212, H11512 and H11812, aliased to fixed names.
        strSQL = strSQL & ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"
        strSQL = strSQL & ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        strSQL = strSQL & ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"
        strSQL = strSQL & " from 様式24HF042N As tb1 "

        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                             "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続02 = False

        wEncoding = System.Text.Encoding.GetEncoding(932)
        sw = New StreamWriter(pPATH, True, wEncoding)

        Fileflg = True
        Try
            OUTCNT = 0
            dc = DBC.ExecuteSql2(strSQL)
            If dc.HasRows Then
                While dc.Read = True
                    Dim DATE1 As Date = dc.Item("tb1_年度")
                    Dim wY1 As String = dc.Item("tb1_年度")
                    Dim wPREC1 As String = dc.Item("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    ' The insurer in the key is substituted and padded exactly as in 基FD024F4続01.
                    Dim wHCD2 As String = Val(CStr(If(wHCD <> "", wHCD, dc.Item("tb1_保険者番号")))).ToString("000")
                    Dim wROW As String = p行.ToString("00")
                    出力ワーク = ""
                    出力ワーク = 出力ワーク & """" & "4F8" & wROW & DATE1.ToString("yyyy").Substring(2, 2) & Val(dc.Item("tb1_都道府県番号")).ToString("00") & wHCD2 & """"
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H112")
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H115")
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H118")
                    ' Of the twelve fields after the key, positions 1–3, 5–7 and 9–11 are zero.
                    ' H112, H115 and H118 fill positions 4, 8 and 12, the same layout 基FD024F4続03
                    ' writes.
                    sw.WriteLine(CNM_CUT(出力ワーク))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            Fileflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F4続02 " & ex.Message, ex)
        Finally
            If Fileflg = True Then
                sw.Close()
            End If
            ' Empty-file deletion and the CHKCNT total follow the same rule as in 基FD024F4続01.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dc IsNot Nothing Then dc.Dispose()
        End Try
        基FD024F4続02 = True

        Exit Function


    End Function
    ''' <summary>
    ''' Follows the same flow again, reading H172, H175 and H178 for pINDX from 様式24HF043N.
    ''' </summary>
    Public Function 基FD024F4続03(ByVal pPATH As String,
                            ByVal pINDX As Integer,
                            ByVal p行 As Integer,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim dc As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        Dim 出力ワーク As String = ""
        Dim wEncoding As System.Text.Encoding
        Dim sw As StreamWriter
        Dim Fileflg As Boolean = False
        strSQL = ""
        strSQL = strSQL & "select "
        strSQL = strSQL & " tb1.年度 As tb1_年度"
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"
        ' These are the column names that 基024F43国入 sets in 様式24HF043. With pINDX = 1 they are
        ' H17201, H17501 and H17801.
        strSQL = strSQL & ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"
        strSQL = strSQL & ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"
        strSQL = strSQL & ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"
        strSQL = strSQL & " from 様式24HF043N As tb1 "

        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
                             "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                             "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F4続03 = False

        wEncoding = System.Text.Encoding.GetEncoding(932)
        sw = New StreamWriter(pPATH, True, wEncoding)

        Fileflg = True
        Try
            OUTCNT = 0
            dc = DBC.ExecuteSql2(strSQL)
            If dc.HasRows Then
                While dc.Read = True
                    Dim DATE1 As Date = dc.Item("tb1_年度")
                    Dim wY1 As String = dc.Item("tb1_年度")
                    Dim wPREC1 As String = dc.Item("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dc.Item("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim wHCD2 As String = Val(CStr(If(wHCD <> "", wHCD, dc.Item("tb1_保険者番号")))).ToString("000")
                    Dim wROW As String = p行.ToString("00")
                    出力ワーク = ""
                    出力ワーク = 出力ワーク & """" & "4F8" & wROW & DATE1.ToString("yyyy").Substring(2, 2) & Val(dc.Item("tb1_都道府県番号")).ToString("00") & wHCD2 & """"
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H172")
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H175")
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & 0
                    出力ワーク = 出力ワーク & "," & dc.Item("tb1_H178")
                    ' As in 基FD024F4続02, the three values land in fields 4, 8 and 12 and every
                    ' other field is zero.
                    sw.WriteLine(CNM_CUT(出力ワーク))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            Fileflg = False
        Catch ex As Exception
            Throw New Exception("基FD024F4続03 " & ex.Message, ex)
        Finally
            If Fileflg = True Then
                sw.Close()
            End If
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dc IsNot Nothing Then dc.Dispose()
        End Try
        基FD024F4続03 = True

        Exit Function


    End Function


End Class
