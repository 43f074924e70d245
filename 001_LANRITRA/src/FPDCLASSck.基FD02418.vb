' Four export methods each read the rows of table 様式24H0 that match one year, prefecture number
' and insurer number. For each row they append one comma-separated line to the file at pPATH,
' encoded in code page 932. Each line starts with a quoted key made of a five-digit code, a
' two-digit year, a two-digit prefecture number and a three-digit insurer number. The insurer
' number may be replaced by the value that Refer returns. The writers append, so callers can point
' several methods at one path. Each call resets the shared OUTCNT and adds it to CHKCNT in its
' Finally block.
Imports System.IO
Imports System.Text
Imports System.Data.Odbc
Imports System.Data.SqlClient
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes columns A112A, A115A and A118A under code 02418. The function value is set False
    ''' first and True only at the end, and every caught failure is rethrown. A caller therefore
    ''' gets True or an exception, never False.
    ''' </summary>
    Public Function 基FD02418(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim OUTtxt As String = ""
        Dim DataRowFlag As Boolean = False

        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.A112A As tb1_A112A"
        SQLtxt &= ",tb1.A115A As tb1_A115A"
        SQLtxt &= ",tb1.A118A As tb1_A118A"
        SQLtxt += " from 様式24H0 As tb1 "
        ' The year is quoted with single quotes doubled. The prefecture and insurer arguments pass
        ' through Val, so text such as "13abc" becomes 13 and empty or non-numeric text becomes 0.
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02418 = False

        ' Code page 932 is Shift-JIS. The True argument opens the file for append and creates it
        ' if it is missing. The writer is opened before the Try, so a failure here escapes without
        ' the method-name prefix and without the cleanup.
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        ' This flag stays True until the normal close below, so the Finally block closes the
        ' writer only when an error skipped that close.
        DataRowFlag = True
        Try

            ' OUTCNT is shared state. It is reset here so that the Finally block counts only the
            ' lines written by this call.
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQLtxt)
            ' With no rows the loop is skipped and OUTCNT stays 0, which lets the Finally block
            ' delete a still-empty file.
            If dr.HasRows Then

                While dr.Read

                    ' The year column must convert to a Date. A null or unparsable value throws,
                    ' and the Catch below reports it.
                    Dim wkDATE As Date = dr.Item("tb1_年度")
                    Dim wkタイトル As String = dr.Item("tb1_年度")
                    Dim wk都道府県番号 As String = dr.Item("tb1_都道府県番号")
                    ' Refer is called with the row's insurer number. A result of "0" or empty
                    ' falls back to the row's own number. Either value then goes through Val and
                    ' is padded to three digits, so "12" becomes "012".
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr.Item("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    wk保険者番号 = (Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dr.Item("tb1_保険者番号"))))).ToString("000")

                    OUTtxt = ""
                    ' Example: year 2019, prefecture 13 and insurer 12 give the key
                    ' "024181913012". That key is code 02418, then "19" (characters 2 and 3 of
                    ' "2019"), then "13", then "012".
                    OUTtxt &= """" & "02418" & wkDATE.ToString("yyyy").Substring(2, 2) & (Val(dr.Item("tb1_都道府県番号"))).ToString("00") & wk保険者番号 & """"
                    ' The nine fields after the key hold zeros in positions 1, 2, 4, 5, 7 and 8.
                    ' The three selected columns fill positions 3, 6 and 9.
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A112A")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A115A")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A118A")

                    ' Each line passes through CNM_CUT before it is written. OUTCNT then counts
                    ' one line per row read.
                    sw.WriteLine(CNM_CUT(OUTtxt))

                    OUTCNT += 1

                End While
            End If
            sw.Close()
            ' Clearing the flag after a successful close stops Finally from closing the writer a
            ' second time.
            DataRowFlag = False
        Catch ex As Exception
            ' The new exception keeps the original as its inner exception and prefixes the method
            ' name so the failing export can be identified.
            Throw New Exception("基FD02418 " & ex.Message, ex)
        Finally
            If DataRowFlag Then sw.Close()
            ' Runs after the writer is closed, so an open handle does not block the delete. With
            ' zero rows the file at pPATH is deleted only when it is empty, so lines appended by
            ' earlier calls are kept. Otherwise the count is added to CHKCNT, even when the loop
            ' stopped on an error.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso FileLen(pPATH) = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last and only if the query returned one. It stays Nothing
            ' when the writer or query failed first.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        基FD02418 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD02418 but with code 02419 and columns A112B, A115B and A118B in positions 3,
    ''' 6 and 9.
    ''' </summary>
    Public Function 基FD02419(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim OUTtxt As String = ""
        Dim DataRowFlag As Boolean = False

        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.A112B As tb1_A112B"
        SQLtxt &= ",tb1.A115B As tb1_A115B"
        SQLtxt &= ",tb1.A118B As tb1_A118B"
        SQLtxt += " from 様式24H0 As tb1 "
        ' Same filtering as the other methods: Val turns non-numeric prefecture or insurer text
        ' into 0.
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02419 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        DataRowFlag = True
        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQLtxt)
            If dr.HasRows Then

                While dr.Read

                    Dim wkDATE As Date = dr.Item("tb1_年度")
                    Dim wkタイトル As String = dr.Item("tb1_年度")
                    Dim wk都道府県番号 As String = dr.Item("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr.Item("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    ' The insurer number from Refer is used unless it is "0" or empty. The result
                    ' is padded to three digits.
                    wk保険者番号 = (Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dr.Item("tb1_保険者番号"))))).ToString("000")

                    OUTtxt = ""
                    ' The key has the same layout as the other methods, with code 02419 in front.
                    OUTtxt &= """" & "02419" & wkDATE.ToString("yyyy").Substring(2, 2) & (Val(dr.Item("tb1_都道府県番号"))).ToString("00") & wk保険者番号 & """"
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A112B")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A115B")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A118B")

                    sw.WriteLine(CNM_CUT(OUTtxt))

                    OUTCNT += 1

                End While
            End If
            ' The normal close flushes the appended lines before the file-length check in Finally.
            sw.Close()
            DataRowFlag = False
        Catch ex As Exception
            Throw New Exception("基FD02419 " & ex.Message, ex)
        Finally
            If DataRowFlag Then sw.Close()
            ' As in 基FD02418, a zero-row call deletes the file only when it is empty. Otherwise
            ' this call's count is added to CHKCNT.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso FileLen(pPATH) = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        基FD02419 = True
    End Function

    ''' <summary>
    ''' Same flow with code 02420 and columns A113, A116 and A119, again with zeros between them.
    ''' </summary>
    Public Function 基FD02420(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim OUTtxt As String = ""
        Dim DataRowFlag As Boolean = False

        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.A113 As tb1_A113"
        SQLtxt &= ",tb1.A116 As tb1_A116"
        SQLtxt &= ",tb1.A119 As tb1_A119"
        SQLtxt += " from 様式24H0 As tb1 "
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02420 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        DataRowFlag = True
        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQLtxt)
            If dr.HasRows Then

                While dr.Read

                    ' A null year column throws on this conversion, and the Catch reports it with
                    ' the method name.
                    Dim wkDATE As Date = dr.Item("tb1_年度")
                    Dim wkタイトル As String = dr.Item("tb1_年度")
                    Dim wk都道府県番号 As String = dr.Item("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr.Item("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    wk保険者番号 = (Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dr.Item("tb1_保険者番号"))))).ToString("000")

                    OUTtxt = ""
                    ' The key is built the same way, with code 02420.
                    OUTtxt &= """" & "02420" & wkDATE.ToString("yyyy").Substring(2, 2) & (Val(dr.Item("tb1_都道府県番号"))).ToString("00") & wk保険者番号 & """"
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A113")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A116")
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & 0
                    OUTtxt &= "," & dr.Item("tb1_A119")

                    sw.WriteLine(CNM_CUT(OUTtxt))

                    OUTCNT += 1

                End While
            End If
            sw.Close()
            DataRowFlag = False
        Catch ex As Exception
            Throw New Exception("基FD02420 " & ex.Message, ex)
        Finally
            ' The writer is closed here only when an error skipped the normal close.
            If DataRowFlag Then sw.Close()
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso FileLen(pPATH) = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        基FD02420 = True
    End Function

    ''' <summary>
    ''' Code 02421 writes only the three input-flag columns after the key, four fields in all, with
    ''' no zero fields.
    ''' </summary>
    Public Function 基FD02421(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim OUTtxt As String = ""
        Dim DataRowFlag As Boolean = False

        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.入力フラグ As tb1_入力フラグ"
        SQLtxt &= ",tb1.入力フラグ２ As tb1_入力フラグ２"
        SQLtxt &= ",tb1.入力フラグ３ As tb1_入力フラグ３"
        SQLtxt += " from 様式24H0 As tb1 "
        SQLtxt += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02421 = False

        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        DataRowFlag = True
        Try

            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQLtxt)
            If dr.HasRows Then

                While dr.Read

                    ' The year must convert to a Date before the two-digit year can be taken from
                    ' it.
                    Dim wkDATE As Date = dr.Item("tb1_年度")
                    Dim wkタイトル As String = dr.Item("tb1_年度")
                    Dim wk都道府県番号 As String = dr.Item("tb1_都道府県番号")
                    Dim wk保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr.Item("tb1_保険者番号"))
                    If wk保険者番号 = "0" Then wk保険者番号 = ""
                    wk保険者番号 = (Val(CStr(If(wk保険者番号 <> "", wk保険者番号, dr.Item("tb1_保険者番号"))))).ToString("000")

                    OUTtxt = ""
                    ' Example: year 2019, prefecture 1 and insurer 5 give the key "024211901005".
                    OUTtxt &= """" & "02421" & wkDATE.ToString("yyyy").Substring(2, 2) & (Val(dr.Item("tb1_都道府県番号"))).ToString("00") & wk保険者番号 & """"
                    ' The flag columns are written exactly as read, with no padding or default.
                    OUTtxt &= "," & dr.Item("tb1_入力フラグ")
                    OUTtxt &= "," & dr.Item("tb1_入力フラグ２")
                    OUTtxt &= "," & dr.Item("tb1_入力フラグ３")

                    sw.WriteLine(CNM_CUT(OUTtxt))

                    OUTCNT += 1

                End While
            End If
            sw.Close()
            DataRowFlag = False
        Catch ex As Exception
            Throw New Exception("基FD02421 " & ex.Message, ex)
        Finally
            If DataRowFlag Then sw.Close()
            ' A zero-row call deletes the file only when it is empty. Otherwise OUTCNT is added to
            ' CHKCNT, even after a failure.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso FileLen(pPATH) = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last. It is Nothing when the query never ran.
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        基FD02421 = True
    End Function

End Class
