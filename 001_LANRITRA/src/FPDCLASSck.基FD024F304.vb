' Exports rows of table 様式24HF032 that match one year, prefecture and insurer, appending them as
' comma-separated lines to a Shift_JIS (code page 932) file. Each function builds its own SELECT,
' reads it through DBC.ExecuteSql2, turns each row into a quoted record key followed by values,
' and passes the line through CNM_CUT before writing it. The first two functions read a column
' group chosen by an index and put a caller-given row number into the key. The third writes only
' the input flag, under a fixed key prefix. All three reset and count the shared OUTCNT, then
' either delete a file that is still empty or add OUTCNT to CHKCNT.
Option Explicit On

Imports System.Data.Odbc

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' pINDX picks the two-digit suffix of each H column, p行 becomes the two-digit row part of the
    ''' key, and the last three parameters select the rows. The function returns True whenever it
    ''' returns at all, because any failure leaves by an exception.
    ''' </summary>
    Public Function 基FD024F304(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wrec As String = ""
        Dim Exc3F As Boolean = False

        'データセット
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Example: pINDX = 3 reads column H09103 under the alias tb1_H091, so the loop reads the
        ' same alias whatever the index is.
        SQL &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        SQL &= " from 様式24HF032 As tb1 "
        ' The year is quoted, with any single quotes doubled. The prefecture and insurer numbers
        ' pass through Val, so they are compared as numbers and non-numeric text becomes 0.
        SQL &= "  where tb1.年度='" + Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F304 = False

        Dim csv_enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the Try in append mode, so an open failure is not wrapped by
        ' the Catch and any existing lines are kept.
        Dim objFile As IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, csv_enc)
        ' Exc3F marks the writer as still open. It is cleared after the normal Close so that
        ' Finally does not close the writer a second time.
        Exc3F = True

        Try

            ' OUTCNT is shared, so it must be reset here. Finally reads it to choose between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0

            RS1 = DBC.ExecuteSql2(SQL)
            If RS1.HasRows Then
                Do While RS1.Read()

                    ' The year field is converted to a DateTime, and only the last two digits of
                    ' its year go into the key.
                    Dim W_年度 As DateTime = RS1("tb1_年度")
                    Dim W_nendo As String = RS1("tb1_年度")
                    Dim wTEKY As String = RS1("tb1_都道府県番号")
                    ' Looks up the insurer's OLDHCD in 保険者マスタ. A result of "0" counts as no
                    ' result, and then the table's own insurer number is used instead.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS1("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    ' Example: an OLDHCD of "12" becomes "012". With no OLDHCD, insurer 7 becomes
                    ' "007".
                    Dim whokno As String = (Val(CStr(If(wHCD <> "", wHCD, RS1("tb1_保険者番号"))))).ToString("000")

                    Dim W_gyo As String = p行.ToString("00")
                    wrec = ""
                    ' The key is 4F3 followed by the row, year, prefecture and insurer. Example:
                    ' p行 = 5, year 2023, prefecture 13 and insurer 7 give "4F3052313007".
                    wrec &= """" & "4F3" & W_gyo & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS1("tb1_都道府県番号")).ToString("00") & whokno & """"
                    ' A constant 0 fills the second field, ahead of the four values.
                    wrec &= "," & 0

                    wrec &= "," & RS1("tb1_H091")
                    wrec &= "," & RS1("tb1_H098")
                    wrec &= "," & RS1("tb1_H099")
                    wrec &= "," & RS1("tb1_H100")

                    objFile.WriteLine(CNM_CUT(wrec))
                    OUTCNT += 1
                Loop
            End If

            objFile.Close()
            Exc3F = False

            GoTo EXIT_PROC

        Catch myException As Exception
            ' Rethrows with the function name as a prefix and the original kept as the inner
            ' exception. Finally still runs before the exception leaves.
            Throw New Exception("基FD024F304 " & myException.Message, myException)
        Finally
            If Exc3F = True Then objFile.Close()
            ' Runs on success and on failure. When this call wrote no rows, the file at pPATH is
            ' deleted only while it is empty, so lines appended to it before this call are kept. A
            ' query error also leaves OUTCNT at 0 and so deletes an empty file. Otherwise the rows
            ' are added to CHKCNT, which adds up across calls.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)   '0件の場合は削除
            Else
                CHKCNT += OUTCNT
            End If
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
EXIT_PROC:

        ' Reached by the GoTo on the normal path. The earlier False assignment never becomes the
        ' result.
        Return True

    End Function
    ''' <summary>
    ''' Same flow as 基FD024F304, but it reads the H101, H108, H109 and H110 column group.
    ''' </summary>
    Public Function 基FD024F305(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wrec As String = ""
        Dim Exc3F As Boolean = False

        'データセット
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Example: pINDX = 12 reads H10112 under the alias tb1_H101.
        SQL &= ",tb1.H101" & pINDX.ToString("00") & " As tb1_H101"
        SQL &= ",tb1.H108" & pINDX.ToString("00") & " As tb1_H108"
        SQL &= ",tb1.H109" & pINDX.ToString("00") & " As tb1_H109"
        SQL &= ",tb1.H110" & pINDX.ToString("00") & " As tb1_H110"
        SQL &= " from 様式24HF032 As tb1 "
        SQL &= "  where tb1.年度='" + Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F305 = False

        Dim csv_enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFile As IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, csv_enc)
        Exc3F = True

        Try

            OUTCNT = 0

            RS1 = DBC.ExecuteSql2(SQL)
            If RS1.HasRows Then
                Do While RS1.Read()

                    Dim W_年度 As DateTime = RS1("tb1_年度")
                    Dim W_nendo As String = RS1("tb1_年度")
                    Dim wTEKY As String = RS1("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS1("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim whokno As String = (Val(CStr(If(wHCD <> "", wHCD, RS1("tb1_保険者番号"))))).ToString("000")

                    Dim W_gyo As String = p行.ToString("00")
                    wrec = ""
                    ' The key layout matches 基FD024F304, so only p行 separates the keys written by
                    ' the two functions.
                    wrec &= """" & "4F3" & W_gyo & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS1("tb1_都道府県番号")).ToString("00") & whokno & """"
                    wrec &= "," & 0

                    wrec &= "," & RS1("tb1_H101")
                    wrec &= "," & RS1("tb1_H108")
                    wrec &= "," & RS1("tb1_H109")
                    wrec &= "," & RS1("tb1_H110")

                    objFile.WriteLine(CNM_CUT(wrec))
                    OUTCNT += 1
                Loop
            End If

            objFile.Close()
            Exc3F = False

            GoTo EXIT_PROC

        Catch myException As Exception
            Throw New Exception("基FD024F305 " & myException.Message, myException)
        Finally
            If Exc3F = True Then objFile.Close()
            ' The writer was opened in append mode, which creates a missing file, so the file
            ' normally exists when this check runs.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)   '0件の場合は削除
            Else
                CHKCNT += OUTCNT
            End If
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
EXIT_PROC:

        Return True

    End Function

    ''' <summary>
    ''' Takes no column index and no row number. It writes one flag per matching row under a fixed
    ''' key prefix.
    ''' </summary>
    Public Function 基FD024F306(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS1 As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wrec As String = ""
        Dim Exc3F As Boolean = False

        'データセット
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.入力フラグ As tb1_入力フラグ"
        SQL &= " from 様式24HF032 As tb1 "
        SQL &= "  where tb1.年度='" + Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F306 = False

        Dim csv_enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFile As IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, csv_enc)
        Exc3F = True

        Try

            OUTCNT = 0

            RS1 = DBC.ExecuteSql2(SQL)
            If RS1.HasRows Then
                Do While RS1.Read()

                    Dim W_年度 As DateTime = RS1("tb1_年度")
                    Dim W_nendo As String = RS1("tb1_年度")
                    Dim wTEKY As String = RS1("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS1("tb1_保険者番号"))
                    If wHCD = "0" Then wHCD = ""
                    Dim whokno As String = (Val(CStr(If(wHCD <> "", wHCD, RS1("tb1_保険者番号"))))).ToString("000")

                    wrec = ""
                    ' The fixed prefix 4F321 takes the place of 4F3 plus the row. Example: year
                    ' 2023, prefecture 1 and insurer 45 with no OLDHCD give "4F321230145".
                    wrec &= """" & "4F321" & W_年度.ToString("yyyy").Substring(2, 2) & Val(RS1("tb1_都道府県番号")).ToString("00") & whokno & """"

                    ' The flag is the only value in this record, which has no constant 0 field.
                    wrec &= "," & RS1("tb1_入力フラグ")

                    objFile.WriteLine(CNM_CUT(wrec))
                    OUTCNT += 1
                Loop
            End If

            objFile.Close()
            Exc3F = False

            GoTo EXIT_PROC

        Catch myException As Exception
            ' Wraps the error with this function's name, as the other two functions do.
            Throw New Exception("基FD024F306 " & myException.Message, myException)
        Finally
            If Exc3F = True Then objFile.Close()
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                Call System.IO.File.Delete(pPATH)   '0件の場合は削除
            Else
                CHKCNT += OUTCNT
            End If
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
EXIT_PROC:

        Return True

    End Function

End Class
