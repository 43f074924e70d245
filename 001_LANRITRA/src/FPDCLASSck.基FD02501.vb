' Exports checklist records from table 様式24H into one comma-separated Shift_JIS file. Each of the
' six methods reads the rows matching a year, a prefecture number and an insurer number, and
' writes one line per row: a quoted key made of the record-type code (02501 to 02506), a two-digit
' year, a two-digit prefecture and a three-digit insurer code, followed by six values. 基FD02501
' truncates the file and the others append to it, so it must run first; calling it later would
' discard their lines. All six methods share the class fields OUTCNT, which holds only the rows
' written by the current call, and CHKCNT, which adds up those counts across calls. Any failure is
' rethrown with the method name put in front of the message.
Option Strict Off
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data.Odbc
Imports System.Text
Imports System.Linq

Partial Public Class FPDCLASSck

    '-------------------------------------------------------------------------------
    '　チェックリスト（様式24H-01～）
    '-------------------------------------------------------------------------------

    Public Function 基FD02501(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Builds record 02501 from H017–H019 and H014–H016 and starts a fresh file. It returns
        ' True whenever it returns normally, because every failure leaves through the rethrow in
        ' Catch.
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        ' The year is compared as a quoted string with its single quotes doubled. The prefecture
        ' and insurer numbers go through Val, so text such as "abc" becomes 0 and "13x" becomes 13
        ' instead of raising an error.
        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H017 As tb1_H017"
        SQLSTR = SQLSTR & ",tb1.H018 As tb1_H018"
        SQLSTR = SQLSTR & ",tb1.H019 As tb1_H019"
        SQLSTR = SQLSTR & ",tb1.H014 As tb1_H014"
        SQLSTR = SQLSTR & ",tb1.H015 As tb1_H015"
        SQLSTR = SQLSTR & ",tb1.H016 As tb1_H016"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02501 = False

        ' Code page 932 is Shift_JIS. Passing append False truncates any existing file at pPATH,
        ' which makes this method the start of the output sequence.
        e = System.Text.Encoding.GetEncoding(932)
        sw = New StreamWriter(pPATH, False, e)
        ' bOpen records that the writer is still open, so Finally closes it only when the normal
        ' path did not.
        bOpen = True
        Try
            ' OUTCNT is shared by all six methods. Resetting it here makes the Finally block count
            ' rows and decide on deletion for this call alone.
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    ' With Option Strict Off the year column is converted to Date at run time, so
                    ' a value that cannot be read as a date throws here and comes out through the
                    ' Catch wrapper.
                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    ' Looks up OLDHCD in 保険者マスタ for the row's insurer number, once per row. A
                    ' result of "0" is treated as no value, and in that case the insurer number
                    ' from the row is used instead.
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    ' Example: with no replacement code and insurer 7, Val gives 7 and the "000"
                    ' format gives "007". A replacement "1234" stays "1234" because the format
                    ' only pads, and non-numeric text such as "A1" becomes "000".
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    ' Prefecture 1 becomes "01"; a value of 100 or more keeps all of its digits.
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    ' Keeps the last two digits of the four-digit year, so any date in 2024 gives
                    ' "2024" and then "24".
                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    ' For year 2024, prefecture 13 and insurer 7, the quoted key is
                    ' "025012413007", which is 12 characters when each part fits its padding.
                    OUTSTR = OUTSTR & """02501" & strYear & strPREF & strHCD & """"
                    ' The six values follow in the order H017, H018, H019, then H014, H015, H016,
                    ' which is not the order of the column numbers.
                    OUTSTR = OUTSTR & "," & RS!tb1_H017
                    OUTSTR = OUTSTR & "," & RS!tb1_H018
                    OUTSTR = OUTSTR & "," & RS!tb1_H019
                    OUTSTR = OUTSTR & "," & RS!tb1_H014
                    OUTSTR = OUTSTR & "," & RS!tb1_H015
                    OUTSTR = OUTSTR & "," & RS!tb1_H016

                    ' CNM_CUT is applied to the whole line, quoted key included, before it is
                    ' written.
                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            ' Closing here releases the file before Finally checks whether it exists and may
            ' delete it.
            sw.Close()
            bOpen = False

            ' Exit Try leaves the block, and Finally still runs.
            Exit Try

        Catch ex As Exception
            ' The original exception is kept as InnerException, and the message gains the method
            ' name.
            Throw New Exception("基FD02501 " & ex.Message, ex)
        Finally
            ' Closes the writer when an exception stopped the normal path before bOpen was
            ' cleared.
            If bOpen = True Then
                sw.Close()
            End If

            ' Unlike the later methods, this check ignores the file size. When no rows were
            ' written, the file this method just created or truncated is removed. Because this
            ' runs in Finally, it also runs while an exception is being rethrown, so rows written
            ' before a failure still count.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT adds up across calls and is never reset by these methods.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' RS is still Nothing if ExecuteSql2 threw, which is why it is checked before Dispose.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02501 = True

    End Function

    ''' <summary>
    ''' Builds record 02502: three literal zeros followed by H024–H026, appended after 基FD02501's
    ''' lines. The key layout and failure handling are the same as in 基FD02501.
    ''' </summary>
    Public Function 基FD02502(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H024 As tb1_H024"
        SQLSTR = SQLSTR & ",tb1.H025 As tb1_H025"
        SQLSTR = SQLSTR & ",tb1.H026 As tb1_H026"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02502 = False
        e = System.Text.Encoding.GetEncoding(932)
        ' Append True keeps the lines of earlier record types. If pPATH does not exist yet,
        ' StreamWriter creates it.
        sw = New StreamWriter(pPATH, True, e)
        bOpen = True
        Try
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    ' The same per-row replacement lookup as in 基FD02501, so insurer codes stay
                    ' consistent across record types.
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    ' Only the type code differs from 02501: the same row gives "025022413007".
                    OUTSTR = OUTSTR & """02502" & strYear & strPREF & strHCD & """"
                    ' The first three values are written as literal 0, so this line still carries
                    ' six values like a 02501 line.
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & RS!tb1_H024
                    OUTSTR = OUTSTR & "," & RS!tb1_H025
                    OUTSTR = OUTSTR & "," & RS!tb1_H026

                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            sw.Close()
            bOpen = False

            Exit Try

        Catch ex As Exception
            ' The caller can tell which record type failed from the prefix; the inner exception
            ' keeps the original cause.
            Throw New Exception("基FD02502 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If

            ' When this type found no row, the file is deleted only while it is empty, so lines
            ' written earlier by other record types are kept.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' A file that is not empty, but got no rows from this type, ends up here and adds
                ' zero to CHKCNT.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02502 = True

    End Function
    ''' <summary>
    ''' Builds record 02503 from three zeros followed by H174–H176. Apart from the record code and
    ''' the columns it reads, its steps match those of 基FD02502, so a change to those shared steps
    ''' has to be made in each method separately.
    ''' </summary>
    Public Function 基FD02503(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H174 As tb1_H174"
        SQLSTR = SQLSTR & ",tb1.H175 As tb1_H175"
        SQLSTR = SQLSTR & ",tb1.H176 As tb1_H176"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02503 = False

        e = System.Text.Encoding.GetEncoding(932)
        ' Appends like 基FD02502 and relies on an earlier call having started the file.
        sw = New StreamWriter(pPATH, True, e)
        bOpen = True
        Try
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    ' 0 or "0" from the lookup falls back to the row's insurer number before
                    ' padding to three digits.
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    ' The key for the example row is "025032413007".
                    OUTSTR = OUTSTR & """02503" & strYear & strPREF & strHCD & """"
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & RS!tb1_H174
                    OUTSTR = OUTSTR & "," & RS!tb1_H175
                    OUTSTR = OUTSTR & "," & RS!tb1_H176

                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            sw.Close()
            bOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02503 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If

            ' If this type wrote nothing, the shared file is deleted only while it is empty, so
            ' earlier record types are kept.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02503 = True

    End Function
    ''' <summary>
    ''' Builds record 02504 from three zeros followed by H114–H116, appended to the shared file.
    ''' </summary>
    Public Function 基FD02504(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H114 As tb1_H114"
        SQLSTR = SQLSTR & ",tb1.H115 As tb1_H115"
        SQLSTR = SQLSTR & ",tb1.H116 As tb1_H116"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02504 = False

        e = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps the lines of 02501 to 02503 already in the file.
        sw = New StreamWriter(pPATH, True, e)
        bOpen = True
        Try
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    ' Padding to three digits matches the key width used by every other record
                    ' type.
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    ' The key for the example row is "025042413007".
                    OUTSTR = OUTSTR & """02504" & strYear & strPREF & strHCD & """"
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & RS!tb1_H114
                    OUTSTR = OUTSTR & "," & RS!tb1_H115
                    OUTSTR = OUTSTR & "," & RS!tb1_H116

                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            sw.Close()
            bOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02504 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If

            ' If this type wrote nothing, the shared file is deleted only while it is empty, so
            ' earlier record types are kept.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02504 = True

    End Function
    ''' <summary>
    ''' Builds record 02505 from three zeros followed by H124–H126, appended to the shared file.
    ''' </summary>
    Public Function 基FD02505(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H124 As tb1_H124"
        SQLSTR = SQLSTR & ",tb1.H125 As tb1_H125"
        SQLSTR = SQLSTR & ",tb1.H126 As tb1_H126"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02505 = False

        e = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps all earlier record types' lines.
        sw = New StreamWriter(pPATH, True, e)
        bOpen = True
        Try
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    ' The two-digit year follows the same rule: 2024 gives "24".
                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    ' The key for the example row is "025052413007".
                    OUTSTR = OUTSTR & """02505" & strYear & strPREF & strHCD & """"
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & RS!tb1_H124
                    OUTSTR = OUTSTR & "," & RS!tb1_H125
                    OUTSTR = OUTSTR & "," & RS!tb1_H126

                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            sw.Close()
            bOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02505 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If

            ' If this type wrote nothing, the shared file is deleted only while it is empty, so
            ' earlier record types are kept.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02505 = True

    End Function
    ''' <summary>
    ''' Builds record 02506 from three zeros followed by H184–H186, the last of the six record
    ''' types.
    ''' </summary>
    Public Function 基FD02506(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim sw As StreamWriter
        Dim e As System.Text.Encoding

        Dim bOpen As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H184 As tb1_H184"
        SQLSTR = SQLSTR & ",tb1.H185 As tb1_H185"
        SQLSTR = SQLSTR & ",tb1.H186 As tb1_H186"
        SQLSTR = SQLSTR & " from 様式24H As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & _
                          "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                          "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02506 = False

        e = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps the lines of 02501 to 02505.
        sw = New StreamWriter(pPATH, True, e)
        bOpen = True
        Try
            Me.OUTCNT = 0

            RS = DBC.ExecuteSql2(SQLSTR)
            If RS.HasRows Then
                Do Until Not RS.Read()

                    Dim 年度 As Date
                    年度 = RS!tb1_年度
                    Dim 都道府県 As String = RS!tb1_年度
                    Dim 保険者番号 As String = RS!tb1_都道府県番号
                    Dim NEWHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS!tb1_保険者番号)
                    If NEWHCD = "0" Then NEWHCD = ""
                    Dim strHCD As String = Val(CStr(If(NEWHCD <> "", NEWHCD, RS!tb1_保険者番号))).ToString("000")
                    Dim strPREF As String = Val(RS!tb1_都道府県番号).ToString("00")

                    Dim strYear As String = 年度.ToString("yyyy").Substring(2, 2)

                    OUTSTR = ""
                    OUTSTR = OUTSTR & """02506" & strYear & strPREF & strHCD & """"
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & 0
                    OUTSTR = OUTSTR & "," & RS!tb1_H184
                    OUTSTR = OUTSTR & "," & RS!tb1_H185
                    OUTSTR = OUTSTR & "," & RS!tb1_H186

                    ' Each line is written straight after it is built, so rows written before a
                    ' failure stay in the file.
                    sw.WriteLine(CNM_CUT(OUTSTR))

                    Me.OUTCNT = Me.OUTCNT + 1
                Loop

            End If
            sw.Close()
            bOpen = False

            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02506 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If

            ' If this type wrote nothing, the shared file is deleted only while it is empty, so
            ' earlier record types are kept.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' Deleting happens only when the whole file is still empty, so a run where only
                ' this type has no rows keeps the earlier output.
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS IsNot Nothing Then
                RS.Dispose()
            End If

        End Try

        基FD02506 = True

    End Function

End Class
