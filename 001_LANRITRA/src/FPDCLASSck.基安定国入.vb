' Moves one insurer table between a two-dimensional string array and the database, and exports one
' prefecture record to a text file. 基安定国入 walks the class field 基盤安定表WK, which must be filled
' before the call, and writes each qualifying record into table 基盤安定表: it tries an UPDATE first
' and falls back to an INSERT. 進達国出 reads the row for one prefecture code from 都道府県ﾏｽﾀ and writes
' comma-separated lines to a file. It counts the lines in the shared field OUTCNT and adds them to
' the running total CHKCNT. Both functions run SQL through the shared DBC object and report
' failures by throwing an exception that is prefixed with the function name.
Option Strict Off
Imports System.Text
Imports System.IO
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

#Region "DB関連"

    '基安定国入
    '___________________________________________________________________________________________________
    Public Function 基安定国入(ByVal gﾈﾝﾄﾞ As String) As Boolean
        Dim SQLSTR As String
        Dim wCNT As Integer

        基安定国入 = False
        ' Any failure is rethrown rather than returned, so a False result only ever means the work
        ' array was Nothing.
        Try
            ' With no work array the function returns False before touching the database.
            If 基盤安定表WK Is Nothing Then
                基安定国入 = False
                Exit Function
            End If

            SQLSTR = ""

            ' Records run along the second dimension and fields along the first, so wCNT selects a
            ' record and the first index selects its field.
            For wCNT = 0 To 基盤安定表WK.GetLength(1) - 1
                ' Processing stops at the first slot whose field 0 is Nothing or whose field 1 is
                ' empty, so any records after such a gap are never written.
                If 基盤安定表WK(0, wCNT) Is Nothing = True OrElse 基盤安定表WK(1, wCNT) = "" Then
                    Exit For
                End If

                ' The WHERE clause uses this copy, and the INSERT below uses gﾈﾝﾄﾞ directly; both
                ' carry the same string.
                Dim ﾈﾝﾄﾞ As String = gﾈﾝﾄﾞ
                Dim TCD As String = 基盤安定表WK(1, wCNT)
                Dim HCD As String = 基盤安定表WK(2, wCNT)

                ' A record is written only when the ワーク参照2 lookup on CONTL returns 1 and field 2
                ' is numeric and nonzero. Other records are skipped silently. The lookup filter is
                ' NENDO as yyyyMMdd parsed from gﾈﾝﾄﾞ, plus the raw TCD. Because And does not
                ' short-circuit, a non-date gﾈﾝﾄﾞ or a non-numeric field 2 throws even when the
                ' lookup side would fail.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO=" & Date.Parse(gﾈﾝﾄﾞ).ToString("yyyyMMdd") & " AND TCD=" & 基盤安定表WK(1, wCNT), 0)) = 1 And CDbl(基盤安定表WK(2, wCNT)) <> 0 Then
                    SQLSTR = ""
                    SQLSTR = SQLSTR & "UPDATE 基盤安定表"
                    SQLSTR = SQLSTR & "   SET "
                    ' Field 3 is the only text column; its single quotes are doubled so they stay
                    ' inside the SQL literal.
                    SQLSTR = SQLSTR & "X01 = '" & Replace(基盤安定表WK(3, wCNT), "'", "''") & "'"
                    ' Val reads only the leading numeric part, so "12abc" becomes 12 and ""
                    ' becomes 0. Field index = 4 + 6×(group−2) + (suffix−1); for example X0705
                    ' reads 4 + 30 + 4 = 38.
                    SQLSTR = SQLSTR & ",X0201 = " & Val(基盤安定表WK(4, wCNT))
                    SQLSTR = SQLSTR & ",X0301 = " & Val(基盤安定表WK(10, wCNT))
                    SQLSTR = SQLSTR & ",X0401 = " & Val(基盤安定表WK(16, wCNT))
                    SQLSTR = SQLSTR & ",X0501 = " & Val(基盤安定表WK(22, wCNT))
                    SQLSTR = SQLSTR & ",X0601 = " & Val(基盤安定表WK(28, wCNT))
                    SQLSTR = SQLSTR & ",X0701 = " & Val(基盤安定表WK(34, wCNT))
                    SQLSTR = SQLSTR & ",X0801 = " & Val(基盤安定表WK(40, wCNT))
                    SQLSTR = SQLSTR & ",X0901 = " & Val(基盤安定表WK(46, wCNT))

                    SQLSTR = SQLSTR & ",X0202 = " & Val(基盤安定表WK(5, wCNT))
                    SQLSTR = SQLSTR & ",X0302 = " & Val(基盤安定表WK(11, wCNT))
                    SQLSTR = SQLSTR & ",X0402 = " & Val(基盤安定表WK(17, wCNT))
                    SQLSTR = SQLSTR & ",X0502 = " & Val(基盤安定表WK(23, wCNT))
                    SQLSTR = SQLSTR & ",X0602 = " & Val(基盤安定表WK(29, wCNT))
                    SQLSTR = SQLSTR & ",X0702 = " & Val(基盤安定表WK(35, wCNT))
                    SQLSTR = SQLSTR & ",X0802 = " & Val(基盤安定表WK(41, wCNT))
                    SQLSTR = SQLSTR & ",X0902 = " & Val(基盤安定表WK(47, wCNT))

                    SQLSTR = SQLSTR & ",X0203 = " & Val(基盤安定表WK(6, wCNT))
                    SQLSTR = SQLSTR & ",X0303 = " & Val(基盤安定表WK(12, wCNT))
                    SQLSTR = SQLSTR & ",X0403 = " & Val(基盤安定表WK(18, wCNT))
                    SQLSTR = SQLSTR & ",X0503 = " & Val(基盤安定表WK(24, wCNT))
                    SQLSTR = SQLSTR & ",X0603 = " & Val(基盤安定表WK(30, wCNT))
                    SQLSTR = SQLSTR & ",X0703 = " & Val(基盤安定表WK(36, wCNT))
                    SQLSTR = SQLSTR & ",X0803 = " & Val(基盤安定表WK(42, wCNT))
                    SQLSTR = SQLSTR & ",X0903 = " & Val(基盤安定表WK(48, wCNT))

                    ' These columns break that pattern: X0204 and X0304 take fields 53 and 54,
                    ' X04_7 to X09_7 take 55 to 60, and X10 takes 52.
                    SQLSTR = SQLSTR & ",X0204 = " & Val(基盤安定表WK(53, wCNT))
                    SQLSTR = SQLSTR & ",X0304 = " & Val(基盤安定表WK(54, wCNT))
                    SQLSTR = SQLSTR & ",X04_7 = " & Val(基盤安定表WK(55, wCNT))
                    SQLSTR = SQLSTR & ",X05_7 = " & Val(基盤安定表WK(56, wCNT))
                    SQLSTR = SQLSTR & ",X06_7 = " & Val(基盤安定表WK(57, wCNT))
                    SQLSTR = SQLSTR & ",X07_7 = " & Val(基盤安定表WK(58, wCNT))
                    SQLSTR = SQLSTR & ",X08_7 = " & Val(基盤安定表WK(59, wCNT))
                    SQLSTR = SQLSTR & ",X09_7 = " & Val(基盤安定表WK(60, wCNT))
                    SQLSTR = SQLSTR & ",X10 = " & Val(基盤安定表WK(52, wCNT))

                    ' Suffixes 04 to 06 exist only from group 04, so fields 7 to 9 and 13 to 15
                    ' are never written.
                    SQLSTR = SQLSTR & ",X0404 = " & Val(基盤安定表WK(19, wCNT))
                    SQLSTR = SQLSTR & ",X0504 = " & Val(基盤安定表WK(25, wCNT))
                    SQLSTR = SQLSTR & ",X0604 = " & Val(基盤安定表WK(31, wCNT))
                    SQLSTR = SQLSTR & ",X0704 = " & Val(基盤安定表WK(37, wCNT))
                    SQLSTR = SQLSTR & ",X0804 = " & Val(基盤安定表WK(43, wCNT))
                    SQLSTR = SQLSTR & ",X0904 = " & Val(基盤安定表WK(49, wCNT))

                    SQLSTR = SQLSTR & ",X0405 = " & Val(基盤安定表WK(20, wCNT))
                    SQLSTR = SQLSTR & ",X0505 = " & Val(基盤安定表WK(26, wCNT))
                    SQLSTR = SQLSTR & ",X0605 = " & Val(基盤安定表WK(32, wCNT))
                    SQLSTR = SQLSTR & ",X0705 = " & Val(基盤安定表WK(38, wCNT))
                    SQLSTR = SQLSTR & ",X0805 = " & Val(基盤安定表WK(44, wCNT))
                    SQLSTR = SQLSTR & ",X0905 = " & Val(基盤安定表WK(50, wCNT))

                    SQLSTR = SQLSTR & ",X0406 = " & Val(基盤安定表WK(21, wCNT))
                    SQLSTR = SQLSTR & ",X0506 = " & Val(基盤安定表WK(27, wCNT))
                    SQLSTR = SQLSTR & ",X0606 = " & Val(基盤安定表WK(33, wCNT))
                    SQLSTR = SQLSTR & ",X0706 = " & Val(基盤安定表WK(39, wCNT))
                    SQLSTR = SQLSTR & ",X0806 = " & Val(基盤安定表WK(45, wCNT))
                    SQLSTR = SQLSTR & ",X0906 = " & Val(基盤安定表WK(51, wCNT))

                    ' X04_8 to X09_8 take the last fields, 61 to 66, so the array needs at least
                    ' 67 rows in its first dimension.
                    SQLSTR = SQLSTR & ",X04_8 = " & Val(基盤安定表WK(61, wCNT))
                    SQLSTR = SQLSTR & ",X05_8 = " & Val(基盤安定表WK(62, wCNT))
                    SQLSTR = SQLSTR & ",X06_8 = " & Val(基盤安定表WK(63, wCNT))
                    SQLSTR = SQLSTR & ",X07_8 = " & Val(基盤安定表WK(64, wCNT))
                    SQLSTR = SQLSTR & ",X08_8 = " & Val(基盤安定表WK(65, wCNT))
                    SQLSTR = SQLSTR & ",X09_8 = " & Val(基盤安定表WK(66, wCNT))

                    ' The key is year, prefecture and insurer number. Decimal.Parse turns "013"
                    ' into 13 and throws on non-numeric text.
                    SQLSTR = SQLSTR & " WHERE "
                    SQLSTR = SQLSTR & "年度 = '" & Replace(ﾈﾝﾄﾞ, "'", "''") & "'"
                    SQLSTR = SQLSTR & " AND 都道府県番号 = " & Decimal.Parse(TCD)
                    SQLSTR = SQLSTR & " AND 保険者番号 = " & Decimal.Parse(HCD)
                    ' When the update's result, taken as an integer, is zero or less, the record
                    ' is treated as absent and inserted instead.
                    If CInt(DBC.ExecuteSql5(SQLSTR)) <= 0 Then
                        SQLSTR = ""
                        ' The column list below must stay in the same order as the value list that
                        ' starts after "Values", since they pair by position.
                        SQLSTR = SQLSTR & "Insert Into 基盤安定表"
                        SQLSTR = SQLSTR & "  ("
                        SQLSTR = SQLSTR & "年度"
                        SQLSTR = SQLSTR & ",都道府県番号"
                        SQLSTR = SQLSTR & ",保険者番号"
                        SQLSTR = SQLSTR & ",X01"
                        SQLSTR = SQLSTR & ",X0201"
                        SQLSTR = SQLSTR & ",X0301"
                        SQLSTR = SQLSTR & ",X0401"
                        SQLSTR = SQLSTR & ",X0501"
                        SQLSTR = SQLSTR & ",X0601"
                        SQLSTR = SQLSTR & ",X0701"
                        SQLSTR = SQLSTR & ",X0801"
                        SQLSTR = SQLSTR & ",X0901"

                        SQLSTR = SQLSTR & ",X0202"
                        SQLSTR = SQLSTR & ",X0302"
                        SQLSTR = SQLSTR & ",X0402"
                        SQLSTR = SQLSTR & ",X0502"
                        SQLSTR = SQLSTR & ",X0602"
                        SQLSTR = SQLSTR & ",X0702"
                        SQLSTR = SQLSTR & ",X0802"
                        SQLSTR = SQLSTR & ",X0902"

                        SQLSTR = SQLSTR & ",X0203"
                        SQLSTR = SQLSTR & ",X0303"
                        SQLSTR = SQLSTR & ",X0403"
                        SQLSTR = SQLSTR & ",X0503"
                        SQLSTR = SQLSTR & ",X0603"
                        SQLSTR = SQLSTR & ",X0703"
                        SQLSTR = SQLSTR & ",X0803"
                        SQLSTR = SQLSTR & ",X0903"

                        SQLSTR = SQLSTR & ",X0204"
                        SQLSTR = SQLSTR & ",X0304"

                        SQLSTR = SQLSTR & ",X04_7"
                        SQLSTR = SQLSTR & ",X05_7"
                        SQLSTR = SQLSTR & ",X06_7"
                        SQLSTR = SQLSTR & ",X07_7"
                        SQLSTR = SQLSTR & ",X08_7"
                        SQLSTR = SQLSTR & ",X09_7"
                        SQLSTR = SQLSTR & ",X10"

                        SQLSTR = SQLSTR & ",X0404"
                        SQLSTR = SQLSTR & ",X0504"
                        SQLSTR = SQLSTR & ",X0604"
                        SQLSTR = SQLSTR & ",X0704"
                        SQLSTR = SQLSTR & ",X0804"
                        SQLSTR = SQLSTR & ",X0904"

                        SQLSTR = SQLSTR & ",X0405"
                        SQLSTR = SQLSTR & ",X0505"
                        SQLSTR = SQLSTR & ",X0605"
                        SQLSTR = SQLSTR & ",X0705"
                        SQLSTR = SQLSTR & ",X0805"
                        SQLSTR = SQLSTR & ",X0905"

                        SQLSTR = SQLSTR & ",X0406"
                        SQLSTR = SQLSTR & ",X0506"
                        SQLSTR = SQLSTR & ",X0606"
                        SQLSTR = SQLSTR & ",X0706"
                        SQLSTR = SQLSTR & ",X0806"
                        SQLSTR = SQLSTR & ",X0906"

                        SQLSTR = SQLSTR & ",X04_8"
                        SQLSTR = SQLSTR & ",X05_8"
                        SQLSTR = SQLSTR & ",X06_8"
                        SQLSTR = SQLSTR & ",X07_8"
                        SQLSTR = SQLSTR & ",X08_8"
                        SQLSTR = SQLSTR & ",X09_8"

                        SQLSTR = SQLSTR & ") Values  ("
                        SQLSTR = SQLSTR & "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'"
                        ' Unlike the UPDATE key, fields 1 and 2 are inserted as their raw strings,
                        ' without Decimal.Parse.
                        SQLSTR = SQLSTR & "," & 基盤安定表WK(1, wCNT)
                        SQLSTR = SQLSTR & "," & 基盤安定表WK(2, wCNT)
                        SQLSTR = SQLSTR & ",'" & Replace(基盤安定表WK(3, wCNT), "'", "''") & "'"
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(4, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(10, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(16, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(22, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(28, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(34, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(40, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(46, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(5, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(11, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(17, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(23, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(29, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(35, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(41, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(47, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(6, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(12, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(18, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(24, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(30, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(36, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(42, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(48, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(53, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(54, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(55, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(56, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(57, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(58, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(59, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(60, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(52, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(19, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(25, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(31, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(37, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(43, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(49, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(20, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(26, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(32, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(38, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(44, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(50, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(21, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(27, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(33, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(39, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(45, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(51, wCNT))

                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(61, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(62, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(63, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(64, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(65, wCNT))
                        SQLSTR = SQLSTR & "," & Val(基盤安定表WK(66, wCNT))

                        SQLSTR = SQLSTR & ")"
                        ' The insert's result is not checked. Records already written before a
                        ' later failure stay written, since no transaction is opened here.
                        DBC.ExecuteSql5(SQLSTR)
                    End If
                End If
            Next
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and the final True assignment
            ' is skipped.
            Throw New Exception("基安定国入 " & ex.Message, ex)
        End Try
        基安定国入 = True
    End Function

    '進達国出 
    '___________________________________________________________________________________________________
    Public Function 進達国出(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim reader As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wWRK As String = ""
        ' OPENFLG is True while the writer still needs closing, so the Finally block closes it
        ' only when the Try exited early.
        Dim OPENFLG As Boolean = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.TCD As tb1_TCD"
        SQLSTR = SQLSTR & ",tb1.TNM As tb1_TNM"
        SQLSTR = SQLSTR & " from 都道府県ﾏｽﾀ As tb1 "
        ' Val turns a non-numeric prefecture code into 0.
        SQLSTR = SQLSTR & "  where tb1.TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)

        進達国出 = False
        ' Output uses code page 932 (Shift_JIS).
        Dim priEncid As Encoding = Encoding.GetEncoding(932)
        ' The file is created or overwritten before the Try, so if opening fails the exception
        ' escapes unwrapped and the Finally block never runs.
        Dim fs As New StreamWriter(pPATH, False, priEncid)
        OPENFLG = True
        Try
            ' OUTCNT is a class field; it is reset here so that the deletion and total logic below
            ' sees only this call's lines.
            OUTCNT = 0 '件数ｸﾘｱｰ
            reader = DBC.ExecuteSql2(SQLSTR)
            If reader.HasRows Then
                Do While reader.Read() = True
                    ' The year string is parsed on every row; text that CDate cannot read throws
                    ' inside the Try.
                    Dim DATEA As Date = CDate(pﾈﾝﾄﾞ)
                    wWRK = ""
                    ' The two-digit year goes through Val and "00", so a year ending in 05 gives
                    ' "05".
                    wWRK = wWRK & Val(DATEA.ToString("yy")).ToString("00")
                    ' The prefecture code is zero-padded to two digits, so 1 becomes "01".
                    wWRK = wWRK & "," & Val(reader("tb1_TCD")).ToString("00")
                    ' A non-empty name is wrapped in double quotes; an empty one leaves the third
                    ' field blank, giving a line such as 05,01, .
                    wWRK = wWRK & "," & If(reader("tb1_TNM") <> "", """" & reader("tb1_TNM") & """", "")
                    fs.WriteLine(CNM_CUT(wWRK))
                    OUTCNT = OUTCNT + 1 '件数加算
                Loop
            End If
            ' Closing here flushes the file before the Finally block checks OUTCNT and possibly
            ' deletes the file.
            fs.Close()
            OPENFLG = False
            進達国出 = True
        Catch ex As Exception
            Throw New Exception("進達国出 " & ex.Message, ex)
        Finally
            If OPENFLG Then
                fs.Close()
            End If
            ' If no line was written, the empty file is removed and CHKCNT stays unchanged.
            ' Otherwise the file is kept, even after an exception that came after some lines were
            ' written.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True Then
                IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset here; it accumulates lines across every call.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed or deleted.
            If reader IsNot Nothing Then
                reader.Dispose()
            End If
        End Try

    End Function
#End Region
End Class
