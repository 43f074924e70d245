' Exports rows of the 様式24HF2 table as CSV lines appended to a Shift_JIS file, with one public
' function per record type, 5F240 through 5F244. Each function takes a file path, a year string, a
' prefecture number and an insurer number, and selects the matching rows. For each row it writes
' one line: a quoted key, built from the record type, the last two digits of the year, a two-digit
' prefecture and an insurer code of at least three digits, followed by six comma-separated values.
' The functions differ only in which columns fill those six slots and where a literal 0 is written
' instead. All five share the class-level counters OUTCNT, which each call resets and counts its
' own lines into, and CHKCNT, which accumulates across calls, so several calls against one path
' add to the same file.
Option Explicit On

Imports System
Imports System.IO
Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck

#Region "統計様式 24-HF2"
    ''' <summary>
    ''' A caller sees either True or an exception, because any failure inside the Try is rethrown
    ''' with the function name prefixed, so the False assigned below is never returned.
    ''' </summary>
    Public Function 基FD025F240(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RECEDR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RECname As String = ""
        Dim objReader As StreamWriter
        Dim SW1 As Boolean = False

        ' Every column is aliased with a tb1_ prefix and the loop reads values by those aliases,
        ' so renaming an alias means changing both places.
        strSQL = "select " _
                     & " tb1.年度 As tb1_年度" _
                     & ",tb1.都道府県番号 As tb1_都道府県番号" _
                     & ",tb1.保険者番号 As tb1_保険者番号" _
                     & ",tb1.A511 As tb1_A511" _
                     & ",tb1.A512 As tb1_A512" _
                     & ",tb1.A513 As tb1_A513" _
                     & ",tb1.A404 As tb1_A404" _
                     & ",tb1.A405 As tb1_A405" _
                     & ",tb1.A406 As tb1_A406" _
                     & " from 様式24HF2 As tb1 "
        ' The year goes in as a quoted string literal with single quotes doubled. Both numbers
        ' pass through Val and CStr, so " 13" becomes 13, and text with no leading digits becomes
        ' 0, which then matches only rows numbered 0.
        strSQL = strSQL _
                        & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                        & "  and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
                        & "  and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        ' The WHERE clause fixes all three sort keys, so the order only decides the sequence when
        ' several rows share the same key values.
        strSQL = strSQL _
                              & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F240 = False

        ' Code page 932 is Shift_JIS, so the lines appended to one path by each of these functions
        ' share one encoding.
        Dim myEncoding As Encoding = Encoding.GetEncoding(932)
        ' ファイル作成(既存の場合は追記）
        objReader = New StreamWriter(pPATH, True, myEncoding)
        ' The writer is created before the Try, so a failure to open pPATH reaches the caller
        ' unwrapped and skips the Finally bookkeeping. SW1 records that the writer still needs
        ' closing.
        SW1 = True

        Try

            'CSV出力
            OUTCNT = 0
            ' OUTCNT is reset just before the query, so if the query fails the count is 0 and
            ' Finally removes the file if it is empty.
            RECEDR = DBC.ExecuteSql2(strSQL)
            ' With no matching rows the loop is skipped and OUTCNT stays 0, which lets the Finally
            ' block remove a file that is still empty.
            If RECEDR.HasRows = True Then
                Do Until RECEDR.Read <> True
                    ' The year column is converted implicitly to Date, so it must hold a value
                    ' that converts to a date. Otherwise the cast throws and is rethrown with the
                    ' function name.
                    Dim IO_DATE As Date = RECEDR("tb1_年度")
                    Dim NENDO_STR As String = RECEDR("tb1_年度")
                    Dim TDFK_STR As String = RECEDR("tb1_都道府県番号")
                    '0だったときの対応
                    Dim TOKEI_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RECEDR("tb1_保険者番号"))
                    ' Refer is asked for OLDHCD in 保険者マスタ where HCD equals this row's insurer
                    ' number. A result of "0" is cleared so the row's own number is used instead.
                    If TOKEI_HCD = "0" Then
                        TOKEI_HCD = ""
                    End If
                    ' Example: OLDHCD "12" gives Val 12 and then "012", while OLDHCD "0" with
                    ' 保険者番号 7 gives "007". The "000" format only pads, so a code of four or more
                    ' digits is written in full and widens the key.
                    Dim HCD_STR As String = Val(CStr(If(TOKEI_HCD <> "", TOKEI_HCD, RECEDR("tb1_保険者番号")))).ToString("000")

                    RECname = ""
                    ' The key is a single quoted field. For record 5F240, year 2023, prefecture 5
                    ' and insurer code 7 it reads "5F2402305007", and the six values follow
                    ' unquoted after commas.
                    RECname = RECname & """" & "5F240"     'レコード識別番号
                    ' yyyy pads the year to four digits, so Substring(2, 2) always takes the last
                    ' two, e.g. 2023 gives 23.
                    RECname = RECname & IO_DATE.ToString("yyyy").Substring(2, 2)    'データ識別番号(西暦下二桁)
                    ' Prefecture 5 becomes 05, but a value of 100 or more would print three
                    ' digits.
                    RECname = RECname & Val(RECEDR("tb1_都道府県番号")).ToString("00")
                    RECname = RECname & HCD_STR
                    RECname = RECname & """"
                    ' Here the six slots map one to one onto the selected columns. The other
                    ' record types fill some slots with literal zeros, so every line has six
                    ' values after the key.
                    RECname = RECname & "," & RECEDR("tb1_A511")
                    RECname = RECname & "," & RECEDR("tb1_A512")
                    RECname = RECname & "," & RECEDR("tb1_A513")
                    RECname = RECname & "," & RECEDR("tb1_A404")
                    RECname = RECname & "," & RECEDR("tb1_A405")
                    RECname = RECname & "," & RECEDR("tb1_A406")

                    ' Each line passes through CNM_CUT before writing. OUTCNT is incremented only
                    ' after WriteLine returns, so it counts the lines this call handed to the
                    ' writer.
                    objReader.WriteLine(CNM_CUT(RECname))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes buffered text before the Finally block checks the file length.
            ' SW1 is then cleared, so the Finally block closes the writer only when an exception
            ' skipped this line.
            objReader.Close()
            SW1 = False

        Catch ex As Exception
            ' The original exception is kept as the inner exception, so the underlying database or
            ' conversion error remains available to the caller.
            Throw New Exception("基FD025F240 " & ex.Message, ex)
        Finally
            If SW1 = True Then objReader.Close()
            ' If this call wrote nothing, the file at pPATH is deleted only while it is empty, so
            ' lines that earlier calls appended are kept. If the loop fails partway, the partial
            ' lines stay and are added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is not reset anywhere in these functions, so it totals the lines written
                ' by every call since the caller last set it.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file handling, and only when the query
            ' actually returned one.
            If RECEDR IsNot Nothing Then RECEDR.Dispose()
        End Try

        基FD025F240 = True
    End Function
    '----------------------------------------------------------------------
    Public Function 基FD025F241(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RECEDR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RECname As String = ""
        Dim objReader As StreamWriter
        Dim SW1 As Boolean = False

        strSQL = "select " _
                     & " tb1.年度 As tb1_年度" _
                     & ",tb1.都道府県番号 As tb1_都道府県番号" _
                     & ",tb1.保険者番号 As tb1_保険者番号" _
                     & ",tb1.A414 As tb1_A414" _
                     & ",tb1.A415 As tb1_A415" _
                     & ",tb1.A416 As tb1_A416" _
                     & " from 様式24HF2 As tb1 "
        strSQL = strSQL _
                        & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                        & "  and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
                        & "  and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        strSQL = strSQL _
                              & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F241 = False

        Dim myEncoding As Encoding = Encoding.GetEncoding(932)
        ' ファイル作成(既存の場合は追記）
        objReader = New StreamWriter(pPATH, True, myEncoding)
        SW1 = True

        Try

            'CSV出力
            OUTCNT = 0
            ' OUTCNT is shared with the other four functions, so resetting it here keeps the
            ' Finally check about this call's lines only.
            RECEDR = DBC.ExecuteSql2(strSQL)
            If RECEDR.HasRows = True Then
                Do Until RECEDR.Read <> True
                    Dim IO_DATE As Date = RECEDR("tb1_年度")
                    Dim NENDO_STR As String = RECEDR("tb1_年度")
                    Dim TDFK_STR As String = RECEDR("tb1_都道府県番号")
                    '0だったときの対応
                    Dim TOKEI_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RECEDR("tb1_保険者番号"))
                    If TOKEI_HCD = "0" Then
                        TOKEI_HCD = ""
                    End If
                    Dim HCD_STR As String = Val(CStr(If(TOKEI_HCD <> "", TOKEI_HCD, RECEDR("tb1_保険者番号")))).ToString("000")

                    RECname = ""
                    ' For year 2022, prefecture 13 and insurer 45, this key reads "5F2412213045".
                    RECname = RECname & """" & "5F241"     'レコード識別番号
                    RECname = RECname & IO_DATE.ToString("yyyy").Substring(2, 2)    'データ識別番号(西暦下二桁)
                    RECname = RECname & Val(RECEDR("tb1_都道府県番号")).ToString("00")
                    RECname = RECname & HCD_STR
                    RECname = RECname & """"
                    ' Slots one to three are written as literal 0 and A414 to A416 fill slots four
                    ' to six, keeping the same six-value layout as 5F240.
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & RECEDR("tb1_A414")
                    RECname = RECname & "," & RECEDR("tb1_A415")
                    RECname = RECname & "," & RECEDR("tb1_A416")

                    objReader.WriteLine(CNM_CUT(RECname))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objReader.Close()
            SW1 = False

        Catch ex As Exception
            Throw New Exception("基FD025F241 " & ex.Message, ex)
        Finally
            If SW1 = True Then objReader.Close()
            ' FileInfo.Length is read only when File.Exists is true, because AndAlso
            ' short-circuits. The leading And evaluates both sides, which costs only an existence
            ' check when OUTCNT is above 0.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RECEDR IsNot Nothing Then RECEDR.Dispose()
        End Try

        基FD025F241 = True
    End Function
    '----------------------------------------------------------------------
    Public Function 基FD025F242(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RECEDR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RECname As String = ""
        Dim objReader As StreamWriter
        Dim SW1 As Boolean = False

        strSQL = "select " _
                     & " tb1.年度 As tb1_年度" _
                     & ",tb1.都道府県番号 As tb1_都道府県番号" _
                     & ",tb1.保険者番号 As tb1_保険者番号" _
                     & ",tb1.A424 As tb1_A424" _
                     & ",tb1.A425 As tb1_A425" _
                     & ",tb1.A426 As tb1_A426" _
                     & " from 様式24HF2 As tb1 "
        strSQL = strSQL _
                        & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                        & "  and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
                        & "  and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        strSQL = strSQL _
                              & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F242 = False

        Dim myEncoding As Encoding = Encoding.GetEncoding(932)
        ' ファイル作成(既存の場合は追記）
        objReader = New StreamWriter(pPATH, True, myEncoding)
        SW1 = True

        Try

            'CSV出力
            OUTCNT = 0
            RECEDR = DBC.ExecuteSql2(strSQL)
            If RECEDR.HasRows = True Then
                Do Until RECEDR.Read <> True
                    Dim IO_DATE As Date = RECEDR("tb1_年度")
                    Dim NENDO_STR As String = RECEDR("tb1_年度")
                    Dim TDFK_STR As String = RECEDR("tb1_都道府県番号")
                    '0だったときの対応
                    Dim TOKEI_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RECEDR("tb1_保険者番号"))
                    If TOKEI_HCD = "0" Then
                        TOKEI_HCD = ""
                    End If
                    Dim HCD_STR As String = Val(CStr(If(TOKEI_HCD <> "", TOKEI_HCD, RECEDR("tb1_保険者番号")))).ToString("000")

                    RECname = ""
                    RECname = RECname & """" & "5F242"     'レコード識別番号
                    RECname = RECname & IO_DATE.ToString("yyyy").Substring(2, 2)    'データ識別番号(西暦下二桁)
                    RECname = RECname & Val(RECEDR("tb1_都道府県番号")).ToString("00")
                    RECname = RECname & HCD_STR
                    RECname = RECname & """"
                    ' As in 5F241, the first three slots are zeros and A424 to A426 fill the last
                    ' three.
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & RECEDR("tb1_A424")
                    RECname = RECname & "," & RECEDR("tb1_A425")
                    RECname = RECname & "," & RECEDR("tb1_A426")

                    objReader.WriteLine(CNM_CUT(RECname))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objReader.Close()
            SW1 = False

        Catch ex As Exception
            Throw New Exception("基FD025F242 " & ex.Message, ex)
        Finally
            If SW1 = True Then objReader.Close()
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                ' Deletion needs both conditions: this call wrote nothing and the file has zero
                ' bytes.
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RECEDR IsNot Nothing Then RECEDR.Dispose()
        End Try

        基FD025F242 = True
    End Function
    '----------------------------------------------------------------------
    Public Function 基FD025F243(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RECEDR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RECname As String = ""
        Dim objReader As StreamWriter
        Dim SW1 As Boolean = False

        strSQL = "select " _
                     & " tb1.年度 As tb1_年度" _
                     & ",tb1.都道府県番号 As tb1_都道府県番号" _
                     & ",tb1.保険者番号 As tb1_保険者番号" _
                     & ",tb1.A434 As tb1_A434" _
                     & ",tb1.A435 As tb1_A435" _
                     & ",tb1.A436 As tb1_A436" _
                     & " from 様式24HF2 As tb1 "
        strSQL = strSQL _
                        & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                        & "  and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
                        & "  and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        strSQL = strSQL _
                              & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F243 = False

        Dim myEncoding As Encoding = Encoding.GetEncoding(932)
        ' ファイル作成(既存の場合は追記）
        objReader = New StreamWriter(pPATH, True, myEncoding)
        SW1 = True

        Try

            'CSV出力
            OUTCNT = 0
            ' If ExecuteSql2 throws, RECEDR stays Nothing, which is why the Finally block checks
            ' it before disposing.
            RECEDR = DBC.ExecuteSql2(strSQL)
            If RECEDR.HasRows = True Then
                Do Until RECEDR.Read <> True
                    Dim IO_DATE As Date = RECEDR("tb1_年度")
                    Dim NENDO_STR As String = RECEDR("tb1_年度")
                    Dim TDFK_STR As String = RECEDR("tb1_都道府県番号")
                    '0だったときの対応
                    Dim TOKEI_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RECEDR("tb1_保険者番号"))
                    If TOKEI_HCD = "0" Then
                        TOKEI_HCD = ""
                    End If
                    Dim HCD_STR As String = Val(CStr(If(TOKEI_HCD <> "", TOKEI_HCD, RECEDR("tb1_保険者番号")))).ToString("000")

                    RECname = ""
                    RECname = RECname & """" & "5F243"     'レコード識別番号
                    RECname = RECname & IO_DATE.ToString("yyyy").Substring(2, 2)    'データ識別番号(西暦下二桁)
                    RECname = RECname & Val(RECEDR("tb1_都道府県番号")).ToString("00")
                    RECname = RECname & HCD_STR
                    RECname = RECname & """"
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & 0
                    ' Columns A434 to A436 occupy slots four to six behind three zeros, the same
                    ' pattern as 5F241 and 5F242.
                    RECname = RECname & "," & RECEDR("tb1_A434")
                    RECname = RECname & "," & RECEDR("tb1_A435")
                    RECname = RECname & "," & RECEDR("tb1_A436")

                    objReader.WriteLine(CNM_CUT(RECname))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objReader.Close()
            SW1 = False

        Catch ex As Exception
            Throw New Exception("基FD025F243 " & ex.Message, ex)
        Finally
            If SW1 = True Then objReader.Close()
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RECEDR IsNot Nothing Then RECEDR.Dispose()
        End Try

        基FD025F243 = True
    End Function
    '----------------------------------------------------------------------
    Public Function 基FD025F244(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RECEDR As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim RECname As String = ""
        Dim objReader As StreamWriter
        Dim SW1 As Boolean = False

        strSQL = "select " _
                     & " tb1.年度 As tb1_年度" _
                     & ",tb1.都道府県番号 As tb1_都道府県番号" _
                     & ",tb1.保険者番号 As tb1_保険者番号" _
                     & ",tb1.A521 As tb1_A521" _
                     & ",tb1.A522 As tb1_A522" _
                     & ",tb1.A523 As tb1_A523" _
                     & ",tb1.A444 As tb1_A444" _
                     & ",tb1.A446 As tb1_A446" _
                     & " from 様式24HF2 As tb1 "
        strSQL = strSQL _
                        & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                        & "  and   tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " _
                        & "  and   tb1.保険者番号=" & CStr(Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        strSQL = strSQL _
                              & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F244 = False

        Dim myEncoding As Encoding = Encoding.GetEncoding(932)
        ' ファイル作成(既存の場合は追記）
        objReader = New StreamWriter(pPATH, True, myEncoding)
        SW1 = True

        Try

            'CSV出力
            OUTCNT = 0
            RECEDR = DBC.ExecuteSql2(strSQL)
            If RECEDR.HasRows = True Then
                Do Until RECEDR.Read <> True
                    Dim IO_DATE As Date = RECEDR("tb1_年度")
                    Dim NENDO_STR As String = RECEDR("tb1_年度")
                    Dim TDFK_STR As String = RECEDR("tb1_都道府県番号")
                    '0だったときの対応
                    Dim TOKEI_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RECEDR("tb1_保険者番号"))
                    If TOKEI_HCD = "0" Then
                        TOKEI_HCD = ""
                    End If
                    Dim HCD_STR As String = Val(CStr(If(TOKEI_HCD <> "", TOKEI_HCD, RECEDR("tb1_保険者番号")))).ToString("000")

                    RECname = ""
                    RECname = RECname & """" & "5F244"     'レコード識別番号
                    RECname = RECname & IO_DATE.ToString("yyyy").Substring(2, 2)    'データ識別番号(西暦下二桁)
                    RECname = RECname & Val(RECEDR("tb1_都道府県番号")).ToString("00")
                    RECname = RECname & HCD_STR
                    RECname = RECname & """"
                    ' Unlike 5F241 to 5F243, the first three slots here come from A521 to A523
                    ' rather than zeros.
                    RECname = RECname & "," & RECEDR("tb1_A521")
                    RECname = RECname & "," & RECEDR("tb1_A522")
                    RECname = RECname & "," & RECEDR("tb1_A523")
                    RECname = RECname & "," & RECEDR("tb1_A444")
                    ' The fifth slot is a literal 0 rather than a selected column, so A446 lands
                    ' in slot six.
                    RECname = RECname & "," & 0
                    RECname = RECname & "," & RECEDR("tb1_A446")

                    objReader.WriteLine(CNM_CUT(RECname))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objReader.Close()
            SW1 = False

        Catch ex As Exception
            Throw New Exception("基FD025F244 " & ex.Message, ex)
        Finally
            If SW1 = True Then objReader.Close()
            ' When rows were written, the file is kept and CHKCNT rises by OUTCNT. When none were,
            ' an empty file is deleted, while a file holding earlier lines is kept and CHKCNT
            ' gains 0.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is released regardless of how the Try ended, after the writer has been
            ' closed.
            If RECEDR IsNot Nothing Then RECEDR.Dispose()
        End Try

        基FD025F244 = True
    End Function

#End Region

End Class
