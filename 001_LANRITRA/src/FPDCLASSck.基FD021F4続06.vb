' Appends comma-separated lines to a text file, one line per database row for a given year,
' prefecture number and insurer number. Each method reads different columns of a 様式21HF… table and
' lays them out in a fixed field pattern. Every method follows the same path: build the SELECT,
' open pPATH for append, read the rows through DBC.ExecuteSql2, map the insurer number through
' 保険者マスタ with Refer, write each line through CNM_CUT, then close and clean up. The class fields
' OUTCNT and CHKCNT are shared state: OUTCNT is reset to zero at the start of each call and counts
' that call's lines, and CHKCNT carries the running total across calls. Failures reach the caller
' only as exceptions prefixed with the method name, because every method that returns at all
' returns True.
Imports System.Data.Odbc

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Writes rows from 様式21HF43N whose three value columns are chosen by pINDX, and puts the line
    ''' number p行 into the key; the other methods here use a fixed two-digit number in that part of
    ''' the key.
    ''' </summary>
    Public Function 基FD021F4続06(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim connectionString As String
        Dim cnCNM As OdbcConnection
        Dim sql As String = ""
        Dim sql2 As String = ""
        Dim row As String = ""
        Dim rrs2 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim oWriter As System.IO.StreamWriter
        Dim oEncoding As System.Text.Encoding
        Dim i As Integer
        Dim n As Integer


        Dim retv As Boolean

        Dim wfYMDstr As String
        Dim wfYMDdate As DateTime
        Dim buff As String
        Dim HCDstr As String
        Dim gyoStr As String

        Dim outFlg As Boolean

        Dim rtn As String


        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        ' pINDX is formatted as two digits and appended to each column stem, so pINDX = 3 reads
        ' H19203, H19503 and H19803; all three columns share the same suffix.
        sql = sql & ",tb1.H192" & pINDX.ToString("00") & " As tb1_H192"
        sql = sql & ",tb1.H195" & pINDX.ToString("00") & " As tb1_H195"
        sql = sql & ",tb1.H198" & pINDX.ToString("00") & " As tb1_H198"
        sql = sql & " from 様式21HF43N As tb1 "
        ' The year is compared as a quoted text literal with single quotes doubled, while the
        ' prefecture and insurer numbers go through Val and are compared as numbers, so "013"
        ' matches 13 and non-numeric text becomes 0.
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' With all three key columns fixed by the WHERE clause, this ordering only decides line
        ' order when several rows share the same key.
        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        retv = False

        ' Code page 932 is the Windows Japanese (Shift_JIS) encoding; the True argument below
        ' opens pPATH for append, creating it if absent, so lines from earlier calls on the same
        ' path are kept.
        oEncoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the Try block, so a failure to open pPATH propagates without
        ' the method-name prefix, the Finally block does not run, and CHKCNT is left unchanged.
        oWriter = New System.IO.StreamWriter(pPATH, True, oEncoding)

        outFlg = True
        Try
            ' OUTCNT is reset here so that the Finally block sees only the lines written by this
            ' call.
            OUTCNT = 0

            rrs2 = DBC.ExecuteSql2(sql)
            If (rrs2.HasRows) Then
                While (rrs2.Read())
                    ' The year column is converted implicitly to DateTime, so it must hold a value
                    ' convertible to a date; any other value makes the conversion throw, and the
                    ' call then fails through the Catch below.
                    wfYMDdate = rrs2.Item("tb1_年度")
                    wfYMDstr = rrs2.Item("tb1_年度")
                    buff = rrs2.Item("tb1_都道府県番号")

                    ' Refer looks up OLDHCD in 保険者マスタ for the row's insurer number, and a result
                    ' of "0" is treated the same as no result.
                    HCDstr = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrs2.Item("tb1_保険者番号"))
                    If HCDstr = "0" Then
                        HCDstr = ""
                    End If
                    ' Whichever code is used, Val and the "000" format turn it into a number of at
                    ' least three digits: an OLDHCD of "45" gives "045", an empty result with
                    ' insurer number 7 gives "007", and 1234 stays "1234" because the format pads
                    ' but never cuts.
                    HCDstr = Val(CStr(If(HCDstr <> "", HCDstr, rrs2.Item("tb1_保険者番号")))).ToString("000")

                    gyoStr = p行.ToString("00")

                    row = ""
                    ' The quoted key is "1F8", the two-digit line number, the last two digits of
                    ' the year, the prefecture number as two digits and the insurer code; for p行 =
                    ' 5, year 2023, prefecture 13 and code "007" it is "1F8052313007".
                    row = row & """" & "1F8" & gyoStr & wfYMDdate.ToString("yyyy").Substring(2, 2) & Val(rrs2.Item("tb1_都道府県番号")).ToString("00") & HCDstr & """"
                    ' After the key come nine fields: three groups of two literal zeros, each
                    ' followed by one database value, so H192, H195 and H198 land in the third,
                    ' sixth and ninth positions.
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H192")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H195")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H198")

                    ' Each line goes through CNM_CUT before it is written, and OUTCNT counts
                    ' written lines because the Finally block relies on that count.
                    oWriter.WriteLine(CNM_CUT(row))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing here flushes the buffered lines; setting outFlg to False then tells the
            ' Finally block not to close the writer a second time.
            oWriter.Close()
            outFlg = False


        Catch ex As Exception
            ' The caught exception is kept as InnerException and its message is prefixed with the
            ' method name; the Finally block still runs before the new exception leaves.
            Throw New Exception("基FD021F4続06 " & ex.Message, ex)
        Finally
            ' outFlg is still True only when the Try block failed before reaching its own Close,
            ' so on that path the writer is closed here.
            If outFlg = True Then
                oWriter.Close()
            End If

            ' pPATH is deleted when this call wrote no lines and the file is empty, so lines it held
            ' before it was opened for append stay. Otherwise this call's lines are added to CHKCNT.
            If (OUTCNT) = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file has been settled; it stays Nothing if
            ' ExecuteSql2 threw, hence the check.
            If rrs2 IsNot Nothing Then
                rrs2.Dispose()
            End If
        End Try

        ' The result is always True, so callers learn of failure only through the exception raised
        ' in the Catch block.
        Return True
    End Function
    ''' <summary>
    ''' Writes rows from 様式21HF4N under the fixed key prefix "1F825", in place of the line number
    ''' that 基FD021F4続06 takes as a parameter, with ten consecutive value columns from H091I to
    ''' H100I.
    ''' </summary>
    Public Function 基FD021F4続13(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim connectionString As String
        Dim cnCNM As OdbcConnection
        Dim sql As String = ""
        Dim sql2 As String = ""
        Dim row As String = ""
        Dim rrs2 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim oWriter As System.IO.StreamWriter
        Dim oEncoding As System.Text.Encoding
        Dim i As Integer
        Dim n As Integer


        Dim retv As Boolean

        Dim wfYMDstr As String
        Dim wfYMDdate As DateTime
        Dim buff As String
        Dim HCDstr As String

        Dim outFlg As Boolean

        Dim rtn As String


        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H091I As tb1_H091I"
        sql = sql & ",tb1.H092I As tb1_H092I"
        sql = sql & ",tb1.H093I As tb1_H093I"
        sql = sql & ",tb1.H094I As tb1_H094I"
        sql = sql & ",tb1.H095I As tb1_H095I"
        sql = sql & ",tb1.H096I As tb1_H096I"
        sql = sql & ",tb1.H097I As tb1_H097I"
        sql = sql & ",tb1.H098I As tb1_H098I"
        sql = sql & ",tb1.H099I As tb1_H099I"
        sql = sql & ",tb1.H100I As tb1_H100I"
        sql = sql & " from 様式21HF4N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        retv = False

        oEncoding = System.Text.Encoding.GetEncoding(932)
        oWriter = New System.IO.StreamWriter(pPATH, True, oEncoding)

        outFlg = True

        Try
            OUTCNT = 0

            rrs2 = DBC.ExecuteSql2(sql)
            If (rrs2.HasRows) Then
                While (rrs2.Read())
                    wfYMDdate = rrs2.Item("tb1_年度")
                    wfYMDstr = rrs2.Item("tb1_年度")
                    buff = rrs2.Item("tb1_都道府県番号")

                    HCDstr = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrs2.Item("tb1_保険者番号"))
                    If HCDstr = "0" Then
                        HCDstr = ""
                    End If

                    HCDstr = Val(CStr(If(HCDstr <> "", HCDstr, rrs2.Item("tb1_保険者番号")))).ToString("000")

                    row = ""
                    ' The key is built as in 基FD021F4続06, but with "25" fixed where that method
                    ' puts p行; year 2023, prefecture 1 and code "100" give "1F8252301100".
                    row = row & """" & "1F825" & wfYMDdate.ToString("yyyy").Substring(2, 2) & Val(rrs2.Item("tb1_都道府県番号")).ToString("00") & HCDstr & """"
                    ' One literal zero follows the key and then the ten values in column order,
                    ' giving twelve fields per line instead of the ten-field pattern of
                    ' 基FD021F4続06.
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H091I")
                    row = row & "," & rrs2.Item("tb1_H092I")
                    row = row & "," & rrs2.Item("tb1_H093I")
                    row = row & "," & rrs2.Item("tb1_H094I")
                    row = row & "," & rrs2.Item("tb1_H095I")
                    row = row & "," & rrs2.Item("tb1_H096I")
                    row = row & "," & rrs2.Item("tb1_H097I")
                    row = row & "," & rrs2.Item("tb1_H098I")
                    row = row & "," & rrs2.Item("tb1_H099I")
                    row = row & "," & rrs2.Item("tb1_H100I")

                    oWriter.WriteLine(CNM_CUT(row))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            oWriter.Close()
            outFlg = False
        Catch ex As Exception
            Throw New Exception("基FD021F4続13 " & ex.Message, ex)
        Finally
            If outFlg = True Then
                oWriter.Close()
            End If

            ' When the loop fails partway, the Close above has already flushed the lines written
            ' so far, so the file is not empty and those lines are still added to CHKCNT here.
            If (OUTCNT) = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rrs2 IsNot Nothing Then
                rrs2.Dispose()
            End If

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Writes rows from 様式21HF42N in the same ten-field layout as 基FD021F4続06, with key prefix
    ''' "1F826" and the columns H112I, H115I and H118I.
    ''' </summary>
    Public Function 基FD021F4続14(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim connectionString As String
        Dim cnCNM As OdbcConnection
        Dim sql As String = ""
        Dim sql2 As String = ""
        Dim row As String = ""
        Dim rrs2 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim oWriter As System.IO.StreamWriter
        Dim oEncoding As System.Text.Encoding
        Dim i As Integer
        Dim n As Integer


        Dim retv As Boolean

        Dim wfYMDstr As String
        Dim wfYMDdate As DateTime
        Dim buff As String
        Dim HCDstr As String

        Dim outFlg As Boolean

        Dim rtn As String


        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H112I As tb1_H112I"
        sql = sql & ",tb1.H115I As tb1_H115I"
        sql = sql & ",tb1.H118I As tb1_H118I"
        sql = sql & " from 様式21HF42N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        retv = False

        oEncoding = System.Text.Encoding.GetEncoding(932)
        oWriter = New System.IO.StreamWriter(pPATH, True, oEncoding)

        outFlg = True

        Try
            OUTCNT = 0

            rrs2 = DBC.ExecuteSql2(sql)
            If (rrs2.HasRows) Then
                While (rrs2.Read())
                    wfYMDdate = rrs2.Item("tb1_年度")
                    wfYMDstr = rrs2.Item("tb1_年度")
                    buff = rrs2.Item("tb1_都道府県番号")

                    HCDstr = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrs2.Item("tb1_保険者番号"))
                    If HCDstr = "0" Then
                        HCDstr = ""
                    End If

                    HCDstr = Val(CStr(If(HCDstr <> "", HCDstr, rrs2.Item("tb1_保険者番号")))).ToString("000")

                    row = ""
                    row = row & """" & "1F826" & wfYMDdate.ToString("yyyy").Substring(2, 2) & Val(rrs2.Item("tb1_都道府県番号")).ToString("00") & HCDstr & """"
                    ' Each value column comes after two literal zeros, so the three values take
                    ' positions three, six and nine after the key.
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H112I")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H115I")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H118I")

                    oWriter.WriteLine(CNM_CUT(row))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            oWriter.Close()
            outFlg = False
        Catch ex As Exception
            Throw New Exception("基FD021F4続14 " & ex.Message, ex)
        Finally
            If outFlg = True Then
                oWriter.Close()
            End If

            ' The StreamWriter opened above creates pPATH even when no row is read, which is how
            ' an empty file can exist at this point.
            If (OUTCNT) = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rrs2 IsNot Nothing Then
                rrs2.Dispose()
            End If

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Reads H172I, H175I and H178I from 様式21HF43N, the same table that 基FD021F4続06 reads with
    ''' pINDX-dependent columns, and writes them in the same ten-field layout under key prefix
    ''' "1F827".
    ''' </summary>
    Public Function 基FD021F4続15(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim connectionString As String
        Dim cnCNM As OdbcConnection
        Dim sql As String = ""
        Dim sql2 As String = ""
        Dim row As String = ""
        Dim rrs2 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim oWriter As System.IO.StreamWriter
        Dim oEncoding As System.Text.Encoding
        Dim i As Integer
        Dim n As Integer


        Dim retv As Boolean

        Dim wfYMDstr As String
        Dim wfYMDdate As DateTime
        Dim buff As String
        Dim HCDstr As String

        Dim outFlg As Boolean

        Dim rtn As String


        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H172I As tb1_H172I"
        sql = sql & ",tb1.H175I As tb1_H175I"
        sql = sql & ",tb1.H178I As tb1_H178I"
        sql = sql & " from 様式21HF43N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        retv = False

        oEncoding = System.Text.Encoding.GetEncoding(932)
        oWriter = New System.IO.StreamWriter(pPATH, True, oEncoding)

        outFlg = True

        Try
            OUTCNT = 0

            ' If ExecuteSql2 throws, rrs2 stays Nothing and OUTCNT stays 0, so the Finally block
            ' may delete a file that this call just created empty.
            rrs2 = DBC.ExecuteSql2(sql)
            If (rrs2.HasRows) Then
                While (rrs2.Read())
                    wfYMDdate = rrs2.Item("tb1_年度")
                    wfYMDstr = rrs2.Item("tb1_年度")
                    buff = rrs2.Item("tb1_都道府県番号")

                    HCDstr = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrs2.Item("tb1_保険者番号"))
                    If HCDstr = "0" Then
                        HCDstr = ""
                    End If

                    HCDstr = Val(CStr(If(HCDstr <> "", HCDstr, rrs2.Item("tb1_保険者番号")))).ToString("000")

                    row = ""
                    row = row & """" & "1F827" & wfYMDdate.ToString("yyyy").Substring(2, 2) & Val(rrs2.Item("tb1_都道府県番号")).ToString("00") & HCDstr & """"
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H172I")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H175I")
                    row = row & "," & 0
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H178I")

                    oWriter.WriteLine(CNM_CUT(row))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            oWriter.Close()
            outFlg = False
        Catch ex As Exception
            Throw New Exception("基FD021F4続15 " & ex.Message, ex)
        Finally
            If outFlg = True Then
                oWriter.Close()
            End If

            If (OUTCNT) = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rrs2 IsNot Nothing Then
                rrs2.Dispose()
            End If

        End Try

        Return True
    End Function
    ''' <summary>
    ''' Reads the ten columns H131I to H140I from 様式21HF42N, the table that 基FD021F4続14 also reads,
    ''' and writes them in the twelve-field layout of 基FD021F4続13 under key prefix "1F828".
    ''' </summary>
    Public Function 基FD021F4続16(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim connectionString As String
        Dim cnCNM As OdbcConnection
        Dim sql As String = ""
        Dim sql2 As String = ""
        Dim row As String = ""
        Dim rrs2 As System.Data.Odbc.OdbcDataReader = Nothing
        Dim oWriter As System.IO.StreamWriter
        Dim oEncoding As System.Text.Encoding
        Dim i As Integer
        Dim n As Integer


        Dim retv As Boolean

        Dim wfYMDstr As String
        Dim wfYMDdate As DateTime
        Dim buff As String
        Dim HCDstr As String

        Dim outFlg As Boolean

        Dim rtn As String


        sql = "select "
        sql = sql & " tb1.年度 As tb1_年度"
        sql = sql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sql = sql & ",tb1.保険者番号 As tb1_保険者番号"
        sql = sql & ",tb1.H131I As tb1_H131I"
        sql = sql & ",tb1.H132I As tb1_H132I"
        sql = sql & ",tb1.H133I As tb1_H133I"
        sql = sql & ",tb1.H134I As tb1_H134I"
        sql = sql & ",tb1.H135I As tb1_H135I"
        sql = sql & ",tb1.H136I As tb1_H136I"
        sql = sql & ",tb1.H137I As tb1_H137I"
        sql = sql & ",tb1.H138I As tb1_H138I"
        sql = sql & ",tb1.H139I As tb1_H139I"
        sql = sql & ",tb1.H140I As tb1_H140I"
        sql = sql & " from 様式21HF42N As tb1 "
        sql = sql & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & _
                    "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & _
                    "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql = sql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        retv = False

        oEncoding = System.Text.Encoding.GetEncoding(932)
        oWriter = New System.IO.StreamWriter(pPATH, True, oEncoding)

        outFlg = True

        Try
            OUTCNT = 0

            rrs2 = DBC.ExecuteSql2(sql)
            If (rrs2.HasRows) Then
                While (rrs2.Read())
                    wfYMDdate = rrs2.Item("tb1_年度")
                    wfYMDstr = rrs2.Item("tb1_年度")
                    buff = rrs2.Item("tb1_都道府県番号")

                    HCDstr = Refer("保険者マスタ", "OLDHCD", "HCD=" & rrs2.Item("tb1_保険者番号"))
                    If HCDstr = "0" Then
                        HCDstr = ""
                    End If

                    HCDstr = Val(CStr(If(HCDstr <> "", HCDstr, rrs2.Item("tb1_保険者番号")))).ToString("000")

                    row = ""
                    row = row & """" & "1F828" & wfYMDdate.ToString("yyyy").Substring(2, 2) & Val(rrs2.Item("tb1_都道府県番号")).ToString("00") & HCDstr & """"
                    row = row & "," & 0
                    row = row & "," & rrs2.Item("tb1_H131I")
                    row = row & "," & rrs2.Item("tb1_H132I")
                    row = row & "," & rrs2.Item("tb1_H133I")
                    row = row & "," & rrs2.Item("tb1_H134I")
                    row = row & "," & rrs2.Item("tb1_H135I")
                    row = row & "," & rrs2.Item("tb1_H136I")
                    row = row & "," & rrs2.Item("tb1_H137I")
                    row = row & "," & rrs2.Item("tb1_H138I")
                    row = row & "," & rrs2.Item("tb1_H139I")
                    row = row & "," & rrs2.Item("tb1_H140I")

                    oWriter.WriteLine(CNM_CUT(row))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            oWriter.Close()
            outFlg = False
        Catch ex As Exception
            ' The wrapped message starts with this method's name, which tells the caller which of
            ' these five writers failed.
            Throw New Exception("基FD021F4続16 " & ex.Message, ex)
        Finally
            If outFlg = True Then
                oWriter.Close()
            End If

            If (OUTCNT) = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If rrs2 IsNot Nothing Then
                rrs2.Dispose()
            End If

        End Try

        Return True
    End Function
End Class
