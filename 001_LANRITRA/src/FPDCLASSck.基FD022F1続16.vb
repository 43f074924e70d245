' Three export routines, each reading one insurer's rows for a given year and prefecture from a
' form table and appending them as comma-separated lines to a Shift_JIS text file at pPATH. Each
' row becomes a quoted key followed by three zero columns and the row's numeric columns in order.
' The key is built from a fixed prefix, the last two digits of the year, the two-digit prefecture
' number and a three-digit insurer number, which is remapped through the insurer master when a
' mapping exists. Every call resets the shared OUTCNT, adds it to the running CHKCNT, and removes
' the file if it is still empty.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True whenever no exception escapes. Any failure is rethrown wrapped, so callers
    ''' never receive False.
    ''' </summary>
    Public Function 基FD022F1続16(pPATH As String _
                            , pﾈﾝﾄﾞ As String _
                            , pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
                            , pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim pSTR As String = ""
        Dim bl As Boolean = False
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
        SQL += " from 様式22HF12N As tb1 "
        ' Only the year is quoted, with apostrophes doubled. The prefecture and insurer numbers go
        ' through Val, so text that does not start with digits becomes 0 instead of breaking the
        ' SQL.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        RTN = False
        ' Code page 932 is Shift_JIS. Appending with it keeps lines from earlier calls readable
        ' when several routines target the same path.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened for appending before the query runs. If this call then writes no
        ' rows and the file is still empty, the Finally block deletes it.
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        ' The flag stays True until the normal-path Close succeeds, so the Finally block closes
        ' the writer only when the Try body failed first.
        bl = True
        Try
            Dim wDATE As Date
            Dim w年度 As String
            Dim w都道府県番号 As String
            Dim w保険者番号 As String
            Dim w保険者名 As String
            ' OUTCNT is class state shared with the sibling routines, so it must be zeroed before
            ' the query for the empty-file check and the CHKCNT total to reflect this call alone.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                Do Until Not DR.Read
                    wDATE = DR("tb1_年度")
                    w年度 = DR("tb1_年度")
                    w都道府県番号 = DR("tb1_都道府県番号")
                    ' The row's insurer number is looked up as HCD in 保険者マスタ to fetch OLDHCD. A
                    ' result of "0" is treated the same as no mapping.
                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    ' When a mapped number exists it is used, otherwise the row's own number. Val
                    ' then formats it to three digits, so 7 becomes "007", while a value of 1000
                    ' or more keeps all its digits and lengthens the key.
                    w保険者名 = Val(CStr(If(w保険者番号 <> "", w保険者番号, DR("tb1_保険者番号")))).ToString("000")
                    pSTR = ""
                    ' The key joins the prefix, the last two digits of the four-digit year, the
                    ' prefecture padded to two digits (3 gives "03") and the three-digit insurer
                    ' number, all inside double quotes.
                    pSTR += """2F528" & wDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w保険者名 & """"
                    ' Three literal zero columns always come between the key and the H053I–H060I
                    ' values.
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & DR("tb1_H053I")
                    pSTR += "," & DR("tb1_H054I")
                    pSTR += "," & DR("tb1_H055I")
                    pSTR += "," & DR("tb1_H056I")
                    pSTR += "," & DR("tb1_H057I")
                    pSTR += "," & DR("tb1_H058I")
                    pSTR += "," & DR("tb1_H059I")
                    pSTR += "," & DR("tb1_H060I")
                    ' The whole line passes through CNM_CUT before it is written, and OUTCNT
                    ' counts each line written.
                    sw.WriteLine(CNM_CUT(pSTR))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            bl = False
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception. The Finally block still closes the writer, updates the counts and
            ' disposes the reader.
            Throw New Exception("基FD022F1続16 " & ex.Message, ex)
        Finally
            If bl = True Then
                sw.Close()
            End If
            ' OUTCNT holds only this call's rows, while CHKCNT keeps the total across calls. An
            ' empty result removes the file when it holds no lines, instead of adding to the count.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try
        RTN = True
        Return RTN
    End Function

    ''' <summary>
    ''' Follows the same flow as 基FD022F1続16 on the same table, but writes the key with prefix 2F529
    ''' and only the four columns H063I–H066I after the three zeros.
    ''' </summary>
    Public Function 基FD022F1続17(pPATH As String _
                            , pﾈﾝﾄﾞ As String _
                            , pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
                            , pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim pSTR As String = ""
        Dim bl As Boolean = False
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H063I As tb1_H063I"
        SQL += ",tb1.H064I As tb1_H064I"
        SQL += ",tb1.H065I As tb1_H065I"
        SQL += ",tb1.H066I As tb1_H066I"
        SQL += " from 様式22HF12N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        RTN = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is created or appended before the query runs, so a failing query can still
        ' leave an empty file, which the Finally block removes.
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bl = True
        Try
            Dim wDATE As Date
            Dim w年度 As String
            Dim w都道府県番号 As String
            Dim w保険者番号 As String
            Dim w保険者名 As String
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                Do Until Not DR.Read
                    wDATE = DR("tb1_年度")
                    w年度 = DR("tb1_年度")
                    w都道府県番号 = DR("tb1_都道府県番号")
                    ' The insurer remapping matches 基FD022F1続16: a "0" or empty OLDHCD falls back
                    ' to the row's own insurer number.
                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    w保険者名 = Val(CStr(If(w保険者番号 <> "", w保険者番号, DR("tb1_保険者番号")))).ToString("000")
                    pSTR = ""
                    pSTR += """2F529" & wDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w保険者名 & """"
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & DR("tb1_H063I")
                    pSTR += "," & DR("tb1_H064I")
                    pSTR += "," & DR("tb1_H065I")
                    pSTR += "," & DR("tb1_H066I")
                    sw.WriteLine(CNM_CUT(pSTR))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            bl = False
        Catch ex As Exception
            ' The method name in the message tells callers which of the three routines failed.
            Throw New Exception("基FD022F1続17 " & ex.Message, ex)
        Finally
            If bl = True Then
                sw.Close()
            End If
            ' If no rows were written and the file holds no lines, the file is deleted.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try
        ' Reached only when the Finally block completes without an exception, so True means the
        ' rows were appended and the counts updated.
        RTN = True
        Return RTN
    End Function

    ''' <summary>
    ''' Reads from 様式22HF13N instead of 様式22HF12N and writes prefix 2F530 with columns H113I–H116I.
    ''' The filtering, key layout, counting and empty-file cleanup match the other two routines.
    ''' </summary>
    Public Function 基FD022F1続18(pPATH As String _
                            , pﾈﾝﾄﾞ As String _
                            , pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
                            , pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RTN As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim pSTR As String = ""
        Dim bl As Boolean = False
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H113I As tb1_H113I"
        SQL += ",tb1.H114I As tb1_H114I"
        SQL += ",tb1.H115I As tb1_H115I"
        SQL += ",tb1.H116I As tb1_H116I"
        SQL += " from 様式22HF13N As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL += "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & ""
        SQL += "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        RTN = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, enc)
        bl = True
        Try
            Dim wDATE As Date
            Dim w年度 As String
            Dim w都道府県番号 As String
            Dim w保険者番号 As String
            Dim w保険者名 As String
            OUTCNT = 0
            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows Then
                Do Until Not DR.Read
                    wDATE = DR("tb1_年度")
                    w年度 = DR("tb1_年度")
                    w都道府県番号 = DR("tb1_都道府県番号")
                    ' The insurer number read from 様式22HF13N is looked up in the same insurer
                    ' master, so the remapped key number matches the lines the other routines
                    ' write.
                    w保険者番号 = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    w保険者名 = Val(CStr(If(w保険者番号 <> "", w保険者番号, DR("tb1_保険者番号")))).ToString("000")
                    pSTR = ""
                    pSTR += """2F530" & wDATE.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & w保険者名 & """"
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & 0
                    pSTR += "," & DR("tb1_H113I")
                    pSTR += "," & DR("tb1_H114I")
                    pSTR += "," & DR("tb1_H115I")
                    pSTR += "," & DR("tb1_H116I")
                    ' The four data columns follow the three zeros, giving eight fields per line
                    ' including the key.
                    sw.WriteLine(CNM_CUT(pSTR))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            bl = False
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基FD022F1続18 " & ex.Message, ex)
        Finally
            If bl = True Then
                sw.Close()
            End If
            ' If no rows were written and the file holds no lines, the file is deleted.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try
        ' As in the sibling routines, reaching this line means the query and the writes completed,
        ' so True is returned.
        RTN = True
        Return RTN
    End Function

End Class
