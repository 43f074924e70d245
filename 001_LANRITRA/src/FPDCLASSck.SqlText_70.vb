' Turns the rows of the control table CONTL into changes to the form tables and into export lines.
' The 削 methods scan CONTL up to the first row with an empty slot 0. Where slot 106 is 1 and the
' relevant flag is 0, they delete that row's 様式21HF12/HF13 rows; the N tables use slot 16 and the
' others use slot 12. The 前 methods insert a key-only row for the given year when the same flag is
' 1. 基FD021F118 reads 様式21HF13 back and appends comma-separated records to a Shift-JIS file,
' updating the class-level counters OUTCNT and CHKCNT. Every value placed in the SQL text goes
' through SqlText_70 or SqlNum.
Imports System.Data.Odbc
Imports System.Globalization
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Builds a SQL string literal by doubling each embedded single quote, so O'Neil becomes
    ''' 'O''Neil'.
    ''' </summary>
    Private Shared Function SqlText_70(v As String) As String
        Return "'" & v.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Reformats a number in invariant culture, so " 1,234.50" gives "1234.50" and "013" gives
    ''' "13". Non-numeric text throws, which aborts the calling method through its Catch.
    ''' </summary>
    Private Shared Function SqlNum(v As String) As String
        Return Decimal.Parse(v, NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    '基本情報（様式2-1）
    Public Function 基FD021F118(pPATH As String,
                              pﾈﾝﾄﾞ As String,
                             pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rf As OdbcDataReader = Nothing
        Dim sql As String
        Dim OPEN_FLG As Boolean
        sql = ""
        OPEN_FLG = False

        sql = "select "
        sql &= " tb1.年度 As tb1_年度"
        sql &= ",tb1.都道府県番号 As tb1_都道府県番号"
        sql &= ",tb1.保険者番号 As tb1_保険者番号"
        sql &= ",tb1.H113I As tb1_H113I"
        sql &= ",tb1.H114I As tb1_H114I"
        sql &= ",tb1.H115I As tb1_H115I"
        sql &= ",tb1.H116I As tb1_H116I"
        sql &= " from 様式21HF13 As tb1 "
        ' The year is compared as quoted text, while the prefecture and insurer are compared as
        ' plain numbers.
        sql &= "  where tb1.年度=" & SqlText_70(pﾈﾝﾄﾞ) & "   and   tb1.都道府県番号=" & SqlNum(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & SqlNum(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F118 = False
        ' Code page 932 is Shift-JIS. The writer below opens in append mode, so repeated calls
        ' with one path add to earlier output.
        Dim SJIS As Encoding = Encoding.GetEncoding(932)

        Dim sw As New System.IO.StreamWriter(pPATH, True, SJIS)
        Dim WBUF0 As String

        ' The flag is set before the Try so that the Finally can close the writer if anything
        ' throws. It is cleared after the normal close so the writer is not closed twice.
        OPEN_FLG = True
        Try
            ' Reset on each call, because the Finally uses this call's count to choose between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0

            rf = DBC.ExecuteSql2(sql)

            If rf.HasRows Then
                While rf.Read
                    Dim FIXHCD As String
                    Dim OUTHCD As String
                    ' The 年度 value must convert to a Date, and only its year is used below. A
                    ' value that does not convert throws and stops the export.
                    Dim YYYY As Date = CType(rf("tb1_年度"), Date)
                    Dim WWW As String = CType(rf("tb1_年度"), String)
                    Dim VVV As String = CType(rf("tb1_都道府県番号"), String)
                    ' An OLDHCD of "0" is treated as no replacement, so the table's own insurer
                    ' number is used.
                    FIXHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rf("tb1_保険者番号"))
                    If FIXHCD = "0" Then
                        FIXHCD = ""
                    End If

                    ' With no replacement and insurer 7, this gives "007". Val reads only the
                    ' leading digits.
                    OUTHCD = Val(CStr(If(FIXHCD <> "", FIXHCD, rf("tb1_保険者番号")))).ToString("000")

                    WBUF0 = ""
                    ' For example, year 2023, prefecture 13 and insurer 7 give the quoted key
                    ' "1F1302313007".
                    WBUF0 &= """" & "1F130" & YYYY.ToString("yyyy").Substring(2, 2) &
                                      Val(rf("tb1_都道府県番号")).ToString("00") & OUTHCD & """"

                    ' Three constant zero fields come before the four H columns in every record.
                    WBUF0 &= "," & 0
                    WBUF0 &= "," & 0
                    WBUF0 &= "," & 0
                    WBUF0 &= "," & rf("tb1_H113I")
                    WBUF0 &= "," & rf("tb1_H114I")
                    WBUF0 &= "," & rf("tb1_H115I")
                    WBUF0 &= "," & rf("tb1_H116I")

                    sw.WriteLine(CNM_CUT(WBUF0))
                    OUTCNT += 1
                End While
            End If
            sw.Close()
            OPEN_FLG = False

        Catch ex As Exception
            ' Wraps the error with the method name. The Finally below still closes the file,
            ' applies the delete-or-count rule and disposes the reader.
            Throw New Exception("基FD021F118" & " " & ex.Message, ex)

        Finally
            If OPEN_FLG Then
                sw.Close()
            End If
            ' Deletes the file when this call wrote no lines and it is empty, also after an
            ' exception; lines appended to the same path by earlier calls stay. Otherwise the count is
            ' added to CHKCNT, which accumulates across calls.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rf IsNot Nothing Then
                rf.Dispose()
            End If
        End Try


        基FD021F118 = True
        ' Reaching this point means nothing threw, so this function only ever returns True. Every
        ' failure reaches the caller as an exception.
        Exit Function
    End Function


    '【申請】特定検診等実施状況
    Public Function 基FD021F12削() As Boolean
        基FD021F12削 = False
        Try
            Dim sql As String

            ' CONTL rows run along the second dimension. The scan stops at the first row whose
            ' slot 0 is empty, so rows after a gap are never processed.
            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Deletes only rows marked 1 in slot 106 whose slot 12 is 0. The value 1 in the
                ' same slot drives the insert in 基FD021F12前.
                If CONTL(106, ip) = 1 And
                    CONTL(12, ip) = 0 Then
                    Dim BFFR As String = CONTL(1, ip)
                    ' CONTL(1) must be yyyyMMdd text; for example, "20230401" is parsed as
                    ' "2023/04/01", and shorter text throws. The Date is turned back into text in
                    ' the current culture, so the delete matches only rows whose 年度 text has that
                    ' same form.
                    Dim YYYY As String = CType(Date.Parse(BFFR.Substring(0, 4) & "/" & BFFR.Substring(4, 2) & "/" & BFFR.Substring(6, 2)), String)
                    sql = ""
                    sql &= "DELETE FROM 様式21HF12"
                    sql &= " WHERE "
                    sql &= "年度 = " & SqlText_70(YYYY)
                    sql &= " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))
                    sql &= " AND 保険者番号 = " & SqlNum(CONTL(3, ip))
                    ' The affected-row count is not checked, so deleting nothing is not an error.
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If
            Next ip
            基FD021F12削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F12削" & " " & ex.Message, ex)
        End Try

        Exit Function
    End Function

    Public Function 基FD021F12前(
                            gﾈﾝﾄﾞ As String,
                            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F12前 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' A prefecture given as "3" becomes "03", so CONTL(2) must hold the two-digit form
                ' to match. And does not short-circuit, so Exist and Decimal.Parse(CONTL(3)) run
                ' for every scanned row even when the other tests fail, and a non-numeric insurer
                ' number throws.
                If CONTL(2, ip) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, ip)), "様式21HF12", "保険者番号", "年度 = " & SqlText_70(gﾈﾝﾄﾞ) & " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))) And
                   CONTL(106, ip) = 1 And
                   CONTL(12, ip) = 1 Then
                    sql = ""
                    sql &= "Insert Into 様式21HF12"
                    sql &= "  ("
                    sql &= "年度"
                    sql &= ",都道府県番号"
                    sql &= ",保険者番号"
                    sql &= ") Values  ("
                    ' A blank year is inserted as NULL rather than as an empty literal.
                    sql &= If(gﾈﾝﾄﾞ.Trim = "", "null", SqlText_70(gﾈﾝﾄﾞ))
                    sql &= "," & SqlNum(CONTL(2, ip))
                    sql &= "," & SqlNum(CONTL(3, ip))

                    sql &= ")"
                    ' Only the three key columns are written. Every other column is left to the
                    ' table's defaults.
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If
            Next ip
            基FD021F12前 = True
        Catch ex As Exception
            ' An exception stops the loop part-way, so rows handled before the failure keep their
            ' inserts.
            Throw New Exception("基FD021F12前" & " " & ex.Message, ex)
        End Try

        Exit Function
    End Function

    '【該当者】特定検診等実施状況(続き)
    Public Function 基FD021F12続削() As Boolean
        基FD021F12続削 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Same as 基FD021F12削 but for 様式21HF12N, selected by slot 16 instead of slot 12.
                If CONTL(106, ip) = 1 And
                   CONTL(16, ip) = 0 Then
                    Dim BFFR As String = CONTL(1, ip)
                    ' This uses the same culture-dependent date text as the other deletes, so a
                    ' culture change alters which 年度 rows match.
                    Dim YYYY As String = CType(Date.Parse(BFFR.Substring(0, 4) & "/" & BFFR.Substring(4, 2) & "/" & BFFR.Substring(6, 2)), String)
                    sql = ""
                    sql &= "DELETE FROM 様式21HF12N"
                    sql &= " WHERE "
                    sql &= "年度 = " & SqlText_70(YYYY)
                    sql &= " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))
                    sql &= " AND 保険者番号 = " & SqlNum(CONTL(3, ip))
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If

            Next ip
            基FD021F12続削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F12続削" & " " & ex.Message, ex)

        End Try


        Exit Function
    End Function

    Public Function 基FD021F12続前(
                            gﾈﾝﾄﾞ As String,
                            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F12続前 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Mirrors 基FD021F12前 for 様式21HF12N, gated by slot 16 being 1, so these inserts and
                ' the deletes in 基FD021F12続削 never both apply to one CONTL row.
                If CONTL(2, ip) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, ip)), "様式21HF12N", "保険者番号", "年度 = " & SqlText_70(gﾈﾝﾄﾞ) & " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))) And
                   CONTL(106, ip) = 1 And
                   CONTL(16, ip) = 1 Then
                    sql = ""
                    sql &= "Insert Into 様式21HF12N"
                    sql &= "  ("
                    sql &= "年度"
                    sql &= ",都道府県番号"
                    sql &= ",保険者番号"
                    sql &= ") Values  ("
                    sql &= If(gﾈﾝﾄﾞ.Trim = "", "null", SqlText_70(gﾈﾝﾄﾞ))
                    sql &= "," & SqlNum(CONTL(2, ip))
                    sql &= "," & SqlNum(CONTL(3, ip))

                    sql &= ")"
                    ' The insert year comes from the gﾈﾝﾄﾞ parameter, while the matching delete
                    ' derives its year from CONTL(1).
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If
            Next ip
            基FD021F12続前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F12続前" & " " & ex.Message, ex)
        End Try


        Exit Function
    End Function


    '【申請】後期高齢者支援　健診等実施状況
    Public Function 基FD021F13削() As Boolean
        基FD021F13削 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Uses slot 12 like the HF12 pair, so one flag value clears rows in both 様式21HF12
                ' and 様式21HF13.
                If CONTL(106, ip) = 1 And
                    CONTL(12, ip) = 0 Then
                    Dim BFFR As String = CONTL(1, ip)
                    Dim YYYY As String = CType(Date.Parse(BFFR.Substring(0, 4) & "/" & BFFR.Substring(4, 2) & "/" & BFFR.Substring(6, 2)), String)
                    sql = ""
                    sql &= "DELETE FROM 様式21HF13"
                    sql &= " WHERE "
                    sql &= "年度 = " & SqlText_70(YYYY)
                    sql &= " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))
                    sql &= " AND 保険者番号 = " & SqlNum(CONTL(3, ip))
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)

                End If

            Next ip
            基FD021F13削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F13削" & " " & ex.Message, ex)

        End Try


        Exit Function
    End Function


    Public Function 基FD021F13前(
                            gﾈﾝﾄﾞ As String,
                            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F13前 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Same test as 基FD021F12前 but checked against 様式21HF13. 基FD021F118 later exports
                ' the rows this creates.
                If CONTL(2, ip) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, ip)), "様式21HF13", "保険者番号", "年度 = " & SqlText_70(gﾈﾝﾄﾞ) & " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))) And
                   CONTL(106, ip) = 1 And
                   CONTL(12, ip) = 1 Then
                    sql = ""
                    sql &= "Insert Into 様式21HF13"
                    sql &= "  ("
                    sql &= "年度"
                    sql &= ",都道府県番号"
                    sql &= ",保険者番号"
                    sql &= ") Values  ("
                    sql &= If(gﾈﾝﾄﾞ.Trim = "", "null", SqlText_70(gﾈﾝﾄﾞ))
                    sql &= "," & SqlNum(CONTL(2, ip))
                    sql &= "," & SqlNum(CONTL(3, ip))

                    sql &= ")"
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If
            Next ip
            基FD021F13前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F13前" & " " & ex.Message, ex)
        End Try

        Exit Function
    End Function


    Public Function 基FD021F13続削() As Boolean
        基FD021F13続削 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' Uses slot 16 like 基FD021F12続削, so the two N tables are cleared together.
                If CONTL(106, ip) = 1 And
                   CONTL(16, ip) = 0 Then
                    Dim BFFR As String = CONTL(1, ip)
                    Dim YYYY As String = CType(Date.Parse(BFFR.Substring(0, 4) & "/" & BFFR.Substring(4, 2) & "/" & BFFR.Substring(6, 2)), String)
                    sql = ""
                    sql &= "DELETE FROM 様式21HF13N"
                    sql &= " WHERE "
                    sql &= "年度 = " & SqlText_70(YYYY)
                    sql &= " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))
                    sql &= " AND 保険者番号 = " & SqlNum(CONTL(3, ip))
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)

                End If
            Next ip
            基FD021F13続削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F13続削" & " " & ex.Message, ex)

        End Try


        Exit Function
    End Function


    Public Function 基FD021F13続前(
                            gﾈﾝﾄﾞ As String,
                            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F13続前 = False
        Try
            Dim sql As String

            For ip As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ip) = "" Then
                    Exit For
                End If
                ' This is the last of the insert methods, and it uses slot 16 and 様式21HF13N. Its
                ' prefecture test has the same two-digit and non-short-circuit behaviour as the
                ' others.
                If CONTL(2, ip) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                   Exist(2, Decimal.Parse(CONTL(3, ip)), "様式21HF13N", "保険者番号", "年度 = " & SqlText_70(gﾈﾝﾄﾞ) & " AND 都道府県番号 = " & SqlNum(CONTL(2, ip))) And
                   CONTL(106, ip) = 1 And
                   CONTL(16, ip) = 1 Then
                    sql = ""
                    sql &= "Insert Into 様式21HF13N"
                    sql &= "  ("
                    sql &= "年度"
                    sql &= ",都道府県番号"
                    sql &= ",保険者番号"
                    sql &= ") Values  ("
                    sql &= If(gﾈﾝﾄﾞ.Trim = "", "null", SqlText_70(gﾈﾝﾄﾞ))
                    sql &= "," & SqlNum(CONTL(2, ip))
                    sql &= "," & SqlNum(CONTL(3, ip))

                    sql &= ")"
                    Dim RTN As Integer = DBC.ExecuteSql5(sql)
                End If
            Next ip
            基FD021F13続前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F13続前" & " " & ex.Message, ex)
        End Try

        Exit Function
    End Function


End Class
