' Appends rows of the 様式22HF42N and 様式22HF43N tables to a caller-chosen file as Shift_JIS CSV
' lines, with one function per table. Each function builds a filtered, ordered query and reads it
' through DBC.ExecuteSql2. It turns each row into a quoted key plus nine numeric fields and passes
' the line through CNM_CUT before writing it. Both reset OUTCNT on each call and add it to CHKCNT,
' so CHKCNT totals the rows across successive calls that write to one file. Failures are rethrown
' with the function name prefixed; otherwise the result is True.
Partial Public Class FPDCLASSck

    Public Function 基FD022F4続17(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTREC As String = ""
        Dim OutCsv As System.IO.StreamWriter
        Dim oEncode As System.Text.Encoding
        Dim fOPEN As Boolean = False
        Dim sY As Date
        Dim sNENGAPPI As String

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H152I As tb1_H152I"
        SQL &= ",tb1.H155I As tb1_H155I"
        SQL &= ",tb1.H158I As tb1_H158I"

        SQL &= " from 様式22HF42N As tb1 "
        ' The year is quoted with its single quotes doubled, while both numbers go through Val, so
        ' "12abc" becomes 12 and non-numeric text becomes 0.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
             & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
             & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続17 = False
        oEncode = System.Text.Encoding.GetEncoding(932)
        ' Opening with append True keeps lines from earlier calls, and code page 932 is Shift_JIS.
        ' The open happens before the Try, so a failure here is not wrapped and the Finally block
        ' does not run.
        OutCsv = New System.IO.StreamWriter(pPATH, True, oEncode)
        fOPEN = True

        Try
            ' OUTCNT outlives the call and the Finally block reads it, so it must start at zero
            ' for each run.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(SQL)
            ' With no rows the file is left as opened, and the Finally block decides whether to
            ' delete it.
            If RS.HasRows Then
                Do While RS.Read
                    ' The year column is converted implicitly to Date, so a value that cannot be
                    ' read as a date raises an error that the Catch wraps.
                    sY = RS.Item("tb1_年度")
                    sNENGAPPI = RS.Item("tb1_年度")
                    Dim w都道府県番号 As String = RS.Item("tb1_都道府県番号")
                    ' Refer's OLDHCD for this insurer replaces the row's own number when present;
                    ' a result of "0" counts as none, so the row's number is used.
                    Dim Hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If Hcd = "0" Then
                        Hcd = ""
                    End If
                    ' Val followed by the "000" format pads to three digits, so 12 gives "012".
                    Dim w保険者番号 As String = Val(CStr(If(Hcd <> "", Hcd, RS.Item("tb1_保険者番号")))).ToString("000")

                    OUTREC = ""
                    ' Example: year 2023, prefecture 5 and insurer 12 give the key "2F8292305012"
                    ' in double quotes, made of the prefix, the year digits "23", then "05" and
                    ' "012".
                    OUTREC &= """" & "2F829" & sY.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Each of the three value fields is preceded by two literal zeros, giving ten
                    ' fields per line.
                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H152I")

                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H155I")

                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H158I")

                    OutCsv.WriteLine(CNM_CUT(OUTREC))
                    OUTCNT += 1
                Loop
            End If

            OutCsv.Close()
            fOPEN = False
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the function name is prefixed
            ' so the caller can tell which export failed.
            Throw New Exception("基FD022F4続17 " & ex.Message, ex)
        Finally
            ' fOPEN is still True only when the Try block left before its own Close, so the writer
            ' is closed exactly once.
            If fOPEN = True Then
                OutCsv.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only when it is empty, so lines
            ' earlier calls appended to it are kept.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Rows written by this call are added to the running total kept across calls.
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        基FD022F4続17 = True
    End Function
    ''' <summary>
    ''' Runs the same export as 基FD022F4続17, but reads 様式22HF43N columns H192I, H195I and H198I and
    ''' uses the key prefix "2F830".
    ''' </summary>
    Public Function 基FD022F4続18(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OUTREC As String = ""
        Dim OutCsv As System.IO.StreamWriter
        Dim oEncode As System.Text.Encoding
        Dim fOPEN As Boolean = False
        Dim sY As Date
        Dim sNENGAPPI As String

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H192I As tb1_H192I"
        SQL &= ",tb1.H195I As tb1_H195I"
        SQL &= ",tb1.H198I As tb1_H198I"

        SQL &= " from 様式22HF43N As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
             & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
             & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F4続18 = False
        oEncode = System.Text.Encoding.GetEncoding(932)
        OutCsv = New System.IO.StreamWriter(pPATH, True, oEncode)
        fOPEN = True

        Try
            OUTCNT = 0

            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows Then
                Do While RS.Read
                    sY = RS.Item("tb1_年度")
                    sNENGAPPI = RS.Item("tb1_年度")
                    Dim w都道府県番号 As String = RS.Item("tb1_都道府県番号")
                    Dim Hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS.Item("tb1_保険者番号"))
                    If Hcd = "0" Then
                        Hcd = ""
                    End If
                    Dim w保険者番号 As String = Val(CStr(If(Hcd <> "", Hcd, RS.Item("tb1_保険者番号")))).ToString("000")

                    OUTREC = ""
                    OUTREC &= """" & "2F830" & sY.ToString("yyyy").Substring(2, 2) & Val(RS.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H192I")

                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H195I")

                    OUTREC &= "," & 0
                    OUTREC &= "," & 0
                    OUTREC = OUTREC & "," & RS.Item("tb1_H198I")

                    OutCsv.WriteLine(CNM_CUT(OUTREC))
                    OUTCNT += 1
                Loop
            End If

            OutCsv.Close()
            fOPEN = False
        Catch ex As Exception
            Throw New Exception("基FD022F4続18 " & ex.Message, ex)
        Finally
            If fOPEN = True Then
                OutCsv.Close()
            End If
            ' Only a zero-length file is removed, and CHKCNT grows only by the rows this call
            ' wrote.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        基FD022F4続18 = True
    End Function


End Class
