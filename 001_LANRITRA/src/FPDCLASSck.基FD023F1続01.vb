' Four functions each read the rows of one year, prefecture and insurer from a 様式23 table through
' DBC.ExecuteSql2. Each row is appended to the file at pPATH as a comma-separated line in code
' page 932. Every line starts with a quoted key made of a fixed prefix, a two-digit year, a
' two-digit prefecture number and a three-digit insurer number; when 保険者マスタ holds an OLDHCD for
' the insurer, that value takes the insurer's place. 続01 and 続02 take a row number and a column
' index pINDX, while 続05 and 続06 read fixed I-suffixed columns. All four reset the shared OUTCNT,
' add it to CHKCNT, and delete the output file if it ends up empty, so several calls can append to
' one path in the order they are made.
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True whenever it completes; a failure reaches the caller as an exception, never as
    ''' False. pINDX becomes a two-digit column suffix, so pINDX=3 reads H01003 through H02203. Each
    ''' column is aliased without the suffix, so the row-reading code below does not depend on
    ''' pINDX.
    ''' </summary>
    Public Function 基FD023F1続01(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_DAT As String = ""
        Dim WK_HCD As String

        Dim FileWk As Boolean = False

        SQL = "select "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL += ",tb1.H011" & pINDX.ToString("00") & " As tb1_H011"
        SQL += ",tb1.H012" & pINDX.ToString("00") & " As tb1_H012"
        SQL += ",tb1.H013" & pINDX.ToString("00") & " As tb1_H013"
        SQL += ",tb1.H014" & pINDX.ToString("00") & " As tb1_H014"
        SQL += ",tb1.H015" & pINDX.ToString("00") & " As tb1_H015"
        SQL += ",tb1.H016" & pINDX.ToString("00") & " As tb1_H016"
        SQL += ",tb1.H017" & pINDX.ToString("00") & " As tb1_H017"
        SQL += ",tb1.H018" & pINDX.ToString("00") & " As tb1_H018"
        SQL += ",tb1.H019" & pINDX.ToString("00") & " As tb1_H019"
        SQL += ",tb1.H020" & pINDX.ToString("00") & " As tb1_H020"
        SQL += ",tb1.H022" & pINDX.ToString("00") & " As tb1_H022"
        SQL += " from 様式23HF01N As tb1 "
        ' The year is compared as quoted text with single quotes doubled. Prefecture and insurer
        ' numbers pass through Val and are inserted as bare numbers. Val reads leading digits, so
        ' " 13" gives 13, and text with no leading digits gives 0, which then matches number 0.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False

        Dim fs As IO.FileStream
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)


        ' The writer opens in append mode and creates the file if it is absent, so lines from
        ' earlier calls on the same path are kept. It is opened before the Try, so an error while
        ' opening it propagates without the method-name prefix and skips the Finally cleanup.
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, enc)
        ' While FileWk is True the writer is still open, so the Finally block closes it only when
        ' an exception skipped the normal Close.
        FileWk = True
        Try
            ' OUTCNT is shared state that is reset on each call. The Finally block reads it to
            ' choose between deleting the file and adding to CHKCNT. It is already 0 if
            ' ExecuteSql2 throws.
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQL)

            ' With no rows the loop is skipped and OUTCNT stays 0, so an output file that is still
            ' empty is removed in Finally.
            If dr.HasRows = True Then
                While dr.Read = True
                    ' The year column is converted to Date, and the key uses the last two digits
                    ' of its year: 2023 gives "23". A value that cannot convert throws and leaves
                    ' through the Catch.
                    Dim WK_年度 As Date = dr("tb1_年度")

                    WK_DAT = dr("tb1_年度")

                    ' 都道府県コード
                    WK_DAT = dr("tb1_都道府県番号")
                    ' Looks up the insurer's OLDHCD in 保険者マスタ, with the insurer number
                    ' concatenated as a bare value into the condition.
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))

                    ' A returned "0" counts as no value, so the row's own insurer number is used
                    ' instead.
                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If

                    ' Takes OLDHCD when present, otherwise the row's insurer number, and pads it
                    ' to three digits, so 12 becomes "012". Numbers above 999 keep all their
                    ' digits and lengthen the key.
                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCD <> "", WK_HCD, dr("tb1_保険者番号")))).ToString("000")

                    ' p行 is padded to two digits: 7 gives "07", while 100 gives "100".
                    Dim 行 As String = p行.ToString("00")

                    Dim buf As String = ""
                    ' Example: p行=7, year 2023, prefecture 13 and insurer 12 with no OLDHCD give
                    ' "3F5072313012" inside double quotes.
                    buf = buf & """" & "3F5" & 行 & WK_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & """"
                    ' H010 is the only data field written inside double quotes; the eleven that
                    ' follow are written unquoted, for twelve fields after the key.
                    buf = buf & ",""" & dr("tb1_H010") & """"
                    buf = buf & "," & dr("tb1_H011")
                    buf = buf & "," & dr("tb1_H012")
                    buf = buf & "," & dr("tb1_H013")
                    buf = buf & "," & dr("tb1_H014")
                    buf = buf & "," & dr("tb1_H015")
                    buf = buf & "," & dr("tb1_H016")
                    buf = buf & "," & dr("tb1_H017")
                    buf = buf & "," & dr("tb1_H018")
                    buf = buf & "," & dr("tb1_H019")
                    buf = buf & "," & dr("tb1_H020")
                    buf = buf & "," & dr("tb1_H022")

                    ' Every line passes through CNM_CUT before it is written, and OUTCNT counts
                    ' only the lines that reach the file in this call.
                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1
                End While

            End If

            ' On the normal path the writer is closed here, which flushes the buffered lines, and
            ' FileWk is cleared so Finally does not close it again.
            sw.Close()
            FileWk = False

        Catch ex As Exception
            ' Rethrows with the method name in front of the message and keeps the caught exception
            ' as InnerException.
            Throw New Exception("基FD023F1続01 " & ex.Message, ex)
        Finally
            If FileWk = True Then
                sw.Close()
            End If
            ' Deletes the file only when this call wrote nothing and the file is still empty, so
            ' lines that earlier calls appended to the same path stay. Lines written before a
            ' failure stay in the file and still count toward CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed last, on success and on failure alike. It is Nothing when
            ' ExecuteSql2 itself threw.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        ' Reached only when no exception escaped, which is why the return value carries no failure
        ' information.
        RTN = True


        Return RTN

    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD023F1続01, with the pINDX suffix applied to H053–H060 of
    ''' 様式23HF012N and to H041 of 様式23HF01N.
    ''' </summary>
    Public Function 基FD023F1続02(ByVal pPATH As String, ByVal pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_DAT As String = ""
        Dim WK_HCD As String

        Dim FileWk As Boolean = False

        SQL = "select "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H053" & pINDX.ToString("00") & " As tb1_H053"
        SQL += ",tb1.H054" & pINDX.ToString("00") & " As tb1_H054"
        SQL += ",tb1.H055" & pINDX.ToString("00") & " As tb1_H055"
        SQL += ",tb1.H056" & pINDX.ToString("00") & " As tb1_H056"
        SQL += ",tb1.H057" & pINDX.ToString("00") & " As tb1_H057"
        SQL += ",tb1.H058" & pINDX.ToString("00") & " As tb1_H058"
        SQL += ",tb1.H059" & pINDX.ToString("00") & " As tb1_H059"
        SQL += ",tb1.H060" & pINDX.ToString("00") & " As tb1_H060"
        SQL += ",tb2.H041" & pINDX.ToString("00") & " As tb2_H041"
        SQL += " from 様式23HF012N As tb1 "
        ' The inner join matches on all three key columns. A key present in only one table yields
        ' no row, so nothing is appended, and the file is deleted if it is still empty.
        SQL += " inner join 様式23HF01N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The columns are qualified with tb1 here because both joined tables have 年度, 都道府県番号 and
        ' 保険者番号, and bare names would be ambiguous.
        SQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        RTN = False

        Dim fs As IO.FileStream
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)


        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, enc)
        FileWk = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQL)

            If dr.HasRows = True Then
                While dr.Read = True
                    Dim WK_年度 As Date = dr("tb1_年度")

                    WK_DAT = dr("tb1_年度")

                    ' 都道府県コード
                    WK_DAT = dr("tb1_都道府県番号")
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))

                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If

                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCD <> "", WK_HCD, dr("tb1_保険者番号")))).ToString("000")

                    Dim 行 As String = p行.ToString("00")

                    Dim buf As String = ""
                    buf = buf & """" & "3F5" & 行 & WK_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & """"
                    ' Three literal zeros come before H053. With the eight H053–H060 values and
                    ' H041 after them, the line has twelve fields after the key, the same count
                    ' 続01 writes.
                    buf = buf & "," & 0
                    buf = buf & "," & 0
                    buf = buf & "," & 0
                    buf = buf & "," & dr("tb1_H053")
                    buf = buf & "," & dr("tb1_H054")
                    buf = buf & "," & dr("tb1_H055")
                    buf = buf & "," & dr("tb1_H056")
                    buf = buf & "," & dr("tb1_H057")
                    buf = buf & "," & dr("tb1_H058")
                    buf = buf & "," & dr("tb1_H059")
                    buf = buf & "," & dr("tb1_H060")
                    buf = buf & "," & dr("tb2_H041")

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1
                End While

            End If

            sw.Close()
            FileWk = False

        Catch ex As Exception
            Throw New Exception("基FD023F1続02 " & ex.Message, ex)
        Finally
            If FileWk = True Then
                sw.Close()
            End If
            ' Uses the same rule as 続01: the file is deleted only when it is empty and this call
            ' wrote nothing; otherwise OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        RTN = True


        Return RTN

    End Function

    ''' <summary>
    ''' Takes no pINDX or row number. It reads the fixed I-suffixed columns H011I–H022I from
    ''' 様式23HF01N, and the key prefix is always "3F509".
    ''' </summary>
    Public Function 基FD023F1続05(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_DAT As String = ""
        Dim WK_HCD As String

        Dim FileWk As Boolean = False

        SQL = "select "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H011I As tb1_H011I"
        SQL += ",tb1.H012I As tb1_H012I"
        SQL += ",tb1.H013I As tb1_H013I"
        SQL += ",tb1.H014I As tb1_H014I"
        SQL += ",tb1.H015I As tb1_H015I"
        SQL += ",tb1.H016I As tb1_H016I"
        SQL += ",tb1.H017I As tb1_H017I"
        SQL += ",tb1.H018I As tb1_H018I"
        SQL += ",tb1.H019I As tb1_H019I"
        SQL += ",tb1.H020I As tb1_H020I"
        SQL += ",tb1.H022I As tb1_H022I"
        SQL += " from 様式23HF01N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False

        Dim fs As IO.FileStream
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)


        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, enc)
        FileWk = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQL)

            If dr.HasRows = True Then
                While dr.Read = True
                    Dim WK_年度 As Date = dr("tb1_年度")

                    WK_DAT = dr("tb1_年度")

                    ' 都道府県コード
                    WK_DAT = dr("tb1_都道府県番号")
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))

                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If

                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCD <> "", WK_HCD, dr("tb1_保険者番号")))).ToString("000")

                    Dim buf As String = ""
                    ' Example: year 2023, prefecture 13 and insurer 12 with no OLDHCD give
                    ' "3F5092313012".
                    buf = buf & """" & "3F509" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & """"
                    ' One literal zero stands where 続01 writes the quoted H010, so the line still
                    ' has twelve fields after the key.
                    buf = buf & "," & 0
                    buf = buf & "," & dr("tb1_H011I")
                    buf = buf & "," & dr("tb1_H012I")
                    buf = buf & "," & dr("tb1_H013I")
                    buf = buf & "," & dr("tb1_H014I")
                    buf = buf & "," & dr("tb1_H015I")
                    buf = buf & "," & dr("tb1_H016I")
                    buf = buf & "," & dr("tb1_H017I")
                    buf = buf & "," & dr("tb1_H018I")
                    buf = buf & "," & dr("tb1_H019I")
                    buf = buf & "," & dr("tb1_H020I")
                    buf = buf & "," & dr("tb1_H022I")

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1
                End While

            End If

            sw.Close()
            FileWk = False

        Catch ex As Exception
            Throw New Exception("基FD023F1続05 " & ex.Message, ex)
        Finally
            If FileWk = True Then
                sw.Close()
            End If
            ' Deletes the file only when it is empty and this call added nothing; otherwise CHKCNT
            ' grows by this call's line count.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        RTN = True


        Return RTN

    End Function

    ''' <summary>
    ''' Reads H053I–H060I from 様式23HF012N alone, with no join, and uses the fixed prefix "3F510".
    ''' The three zeros and eight values give eleven fields after the key, one fewer than 続02, which
    ''' appends H041.
    ''' </summary>
    Public Function 基FD023F1続06(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WK_DAT As String = ""
        Dim WK_HCD As String

        Dim FileWk As Boolean = False

        SQL = "select "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H053I As tb1_H053I"
        SQL += ",tb1.H054I As tb1_H054I"
        SQL += ",tb1.H055I As tb1_H055I"
        SQL += ",tb1.H056I As tb1_H056I"
        SQL += ",tb1.H057I As tb1_H057I"
        SQL += ",tb1.H058I As tb1_H058I"
        SQL += ",tb1.H059I As tb1_H059I"
        SQL += ",tb1.H060I As tb1_H060I"
        SQL += " from 様式23HF012N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Bare column names are unambiguous here because only one table is queried.
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RTN = False

        Dim fs As IO.FileStream
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)


        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, enc)
        FileWk = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQL)

            If dr.HasRows = True Then
                While dr.Read = True
                    Dim WK_年度 As Date = dr("tb1_年度")

                    WK_DAT = dr("tb1_年度")

                    ' 都道府県コード
                    WK_DAT = dr("tb1_都道府県番号")
                    WK_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))

                    If WK_HCD = "0" Then
                        WK_HCD = ""
                    End If

                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCD <> "", WK_HCD, dr("tb1_保険者番号")))).ToString("000")

                    Dim buf As String = ""
                    ' Example: year 2023, prefecture 13 and insurer 12 give "3F5102313012" inside
                    ' double quotes.
                    buf = buf & """" & "3F510" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(dr("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & """"
                    buf = buf & "," & 0
                    buf = buf & "," & 0
                    buf = buf & "," & 0
                    buf = buf & "," & dr("tb1_H053I")
                    buf = buf & "," & dr("tb1_H054I")
                    buf = buf & "," & dr("tb1_H055I")
                    buf = buf & "," & dr("tb1_H056I")
                    buf = buf & "," & dr("tb1_H057I")
                    buf = buf & "," & dr("tb1_H058I")
                    buf = buf & "," & dr("tb1_H059I")
                    buf = buf & "," & dr("tb1_H060I")

                    sw.WriteLine(CNM_CUT(buf))
                    OUTCNT += 1
                End While

            End If

            sw.Close()
            FileWk = False

        Catch ex As Exception
            Throw New Exception("基FD023F1続06 " & ex.Message, ex)
        Finally
            If FileWk = True Then
                sw.Close()
            End If
            ' Applies the same empty-file rule; a path that already held lines from earlier calls
            ' is kept, and CHKCNT grows by 0.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        ' Reached only when no exception escaped, as in the other three functions.
        RTN = True


        Return RTN

    End Function

End Class
