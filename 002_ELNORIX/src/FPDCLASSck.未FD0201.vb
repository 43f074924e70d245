' Exports rows of the 様式2M and 様式7M tables for one year, prefecture number and insurer number as
' comma-separated lines in code page 932 (Shift_JIS). Each method builds its own SELECT, reads
' rows through DBC.ExecuteSql2 and formats every row as a quoted key followed by that record
' type's columns. Each line is passed through CNM_CUT before it is written. 未FD0201 opens pPATH
' for overwrite and the other three append, so 未FD0201 has to run first for the four outputs to
' land in one file. All four reset the shared OUTCNT counter, add it to CHKCNT, and delete the
' output file when nothing was written.
Imports System.Data.Odbc

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Writes record type 02001: the M011–M020 columns of 様式2M, with M013 split into three numeric
    ''' parts. It returns True only when no exception escapes.
    ''' </summary>
    Public Function 未FD0201(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        Dim WkPrint As String = ""
        Dim SWFLG As Boolean = False
        SQLtext = "select "
        SQLtext += " tb1.年度 As tb1_年度"
        SQLtext += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext += ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext += ",tb1.M011 As tb1_M011"
        SQLtext += ",tb1.M012 As tb1_M012"
        SQLtext += ",tb1.M013 As tb1_M013"
        SQLtext += ",tb1.M017 As tb1_M017"
        SQLtext += ",tb1.M018 As tb1_M018"
        SQLtext += ",tb1.M019 As tb1_M019"
        SQLtext += ",tb1.M020 As tb1_M020"
        SQLtext += " from 様式2M As tb1 "
        ' The year is embedded as a quoted literal with single quotes doubled. Prefecture and
        ' insurer numbers pass through Val, so non-numeric text becomes 0 and matches insurer or
        ' prefecture 0.
        SQLtext += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                 & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                 & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtext += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0201 = False
        Dim jisEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False here, so any existing file at pPATH is truncated. Because the writer is
        ' created outside Try, a failure to open the file is not wrapped and skips the Finally
        ' cleanup.
        Dim tw As New System.IO.StreamWriter(pPATH, False, jisEncode)
        ' SWFLG stays True until the normal Close runs, which tells Finally whether the writer
        ' still needs closing after an exception.
        SWFLG = True
        Try
            ' OUTCNT is shared state: it is reset per call and only reflects the rows written by
            ' this method.
            OUTCNT = 0
            'DBの指定
            DR = DBC.ExecuteSql2(SQLtext)
            If DR.HasRows Then
                '読込
                Do While DR.Read()
                    ' 年度 is converted to Date here, so a value that cannot convert throws and is
                    ' reported through the Catch below.
                    Dim S処理年度 As Date = DR("tb1_年度") '処理年度
                    Dim S市町村名 As String = DR("tb1_年度")
                    Dim S具連保 As String = DR("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this HCD. A result of "0" is treated as no
                    ' mapping, so the table's own insurer number is used instead.
                    Dim W保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W保険者番号 = "0" Then W保険者番号 = ""
                    ' Val then the "000" format pads to at least three digits: "42" gives "042",
                    ' while "12345" stays "12345".
                    Dim 保険者番号5桁 As String = Val(CStr(If(W保険者番号 <> "", W保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    WkPrint = ""
                    ' The key is the record type, the last two digits of the year, the two-digit
                    ' prefecture and the padded insurer. For example, prefecture 7 and insurer 42
                    ' give "02001" & YY & "07042".
                    WkPrint &= """" & "02001" & S処理年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & 保険者番号5桁 & """"
                    ' Null or a single space is written as an empty quoted field (""), so the
                    ' column is always quoted.
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M011")) OrElse DR("tb1_M011") = " ", "", DR("tb1_M011")) & """"
                    ' M012 is quoted only when it has content. Null or zero-length text leaves the
                    ' field completely empty between the commas.
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M012")) AndAlso DR("tb1_M012").Length > 0, """" & DR("tb1_M012") & """", "")
                    ' M013 becomes three numbers from GetWareki2 with the "JJ", "MM" and "DD"
                    ' parts. Each part goes through Val, and a null M013 writes 0,0,0.
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "JJ")), 0) '和暦変換
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "MM")), 0)
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "DD")), 0)
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M017")) OrElse DR("tb1_M017") = " ", "", DR("tb1_M017")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M018")) OrElse DR("tb1_M018") = " ", "", DR("tb1_M018")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M019")) OrElse DR("tb1_M019") = " ", "", DR("tb1_M019")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M020")) OrElse DR("tb1_M020") = " ", "", DR("tb1_M020")) & """"


                    tw.WriteLine(CNM_CUT(WkPrint))
                    ' Counts lines written. The Finally block uses this count to decide whether to
                    ' delete the file.
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered 932-encoded text before the flag is cleared.
            tw.Close()
            SWFLG = False

            ' Leaves the Try normally. Finally still runs.
            Exit Try
        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original as the inner
            ' exception. The True assignment below is then skipped.
            Throw New Exception("未FD0201 " & ex.Message, ex)
        Finally
            ' Closes the writer only when the Try ended before the normal Close.
            If SWFLG Then tw.Close()
            ' The file was just truncated, so zero rows means an empty file, which is removed.
            ' Otherwise the rows are added to the running CHKCNT total, even after an exception.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed in every path, including failures after ExecuteSql2 returned.
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        未FD0201 = True
    End Function
    ''' <summary>
    ''' Appends record type 02002, which carries the single M021 column of 様式2M under the same key
    ''' layout and blank rule as 未FD0201.
    ''' </summary>
    Public Function 未FD0202(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        Dim WkPrint As String = ""
        Dim SWFLG As Boolean = False
        SQLtext = "select "
        SQLtext += " tb1.年度 As tb1_年度"
        SQLtext += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext += ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext += ",tb1.M021 As tb1_M021"
        SQLtext += " from 様式2M As tb1 "
        SQLtext += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                 & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                 & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtext += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0202 = False
        Dim jisEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is True, so lines follow whatever 未FD0201 or earlier calls already wrote to
        ' pPATH.
        Dim tw As New System.IO.StreamWriter(pPATH, True, jisEncode)
        SWFLG = True
        Try
            OUTCNT = 0
            'DBの指定
            DR = DBC.ExecuteSql2(SQLtext)
            If DR.HasRows Then
                '読込
                Do While DR.Read()
                    Dim S処理年度 As Date = DR("tb1_年度") '処理年度
                    Dim S市町村名 As String = DR("tb1_年度")
                    Dim S具連保 As String = DR("tb1_都道府県番号")
                    Dim W保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W保険者番号 = "0" Then W保険者番号 = ""
                    Dim 保険者番号5桁 As String = Val(CStr(If(W保険者番号 <> "", W保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    WkPrint = ""
                    ' Only the type prefix differs from 未FD0201. Year, prefecture and insurer
                    ' digits are built the same way.
                    WkPrint &= """" & "02002" & S処理年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & 保険者番号5桁 & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M021")) OrElse DR("tb1_M021") = " ", "", DR("tb1_M021")) & """"

                    tw.WriteLine(CNM_CUT(WkPrint))
                    OUTCNT += 1
                Loop
            End If
            tw.Close()
            SWFLG = False

            Exit Try
        Catch ex As Exception
            Throw New Exception("未FD0202 " & ex.Message, ex)
        Finally
            If SWFLG Then tw.Close()
            ' The extra length check keeps a file that already holds earlier record types. The
            ' file is deleted only when this call wrote nothing and the file is still empty.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        未FD0202 = True
    End Function
    ''' <summary>
    ''' Appends record type 02003 with the M031 and M032 columns of 様式2M.
    ''' </summary>
    Public Function 未FD0203(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        Dim WkPrint As String = ""
        Dim SWFLG As Boolean = False
        SQLtext = "select "
        SQLtext += " tb1.年度 As tb1_年度"
        SQLtext += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext += ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext += ",tb1.M031 As tb1_M031"
        SQLtext += ",tb1.M032 As tb1_M032"
        SQLtext += " from 様式2M As tb1 "
        SQLtext += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                 & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                 & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtext += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0203 = False
        Dim jisEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim tw As New System.IO.StreamWriter(pPATH, True, jisEncode)
        SWFLG = True
        Try
            OUTCNT = 0
            'DBの指定
            DR = DBC.ExecuteSql2(SQLtext)
            If DR.HasRows Then
                '読込
                Do While DR.Read()
                    Dim S処理年度 As Date = DR("tb1_年度") '処理年度
                    Dim S市町村名 As String = DR("tb1_年度")
                    Dim S具連保 As String = DR("tb1_都道府県番号")
                    Dim W保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W保険者番号 = "0" Then W保険者番号 = ""
                    Dim 保険者番号5桁 As String = Val(CStr(If(W保険者番号 <> "", W保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    WkPrint = ""
                    WkPrint &= """" & "02003" & S処理年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & 保険者番号5桁 & """"
                    ' Unlike the text columns in the other methods, M031 and M032 are written
                    ' unquoted, with no blank-to-empty conversion.
                    WkPrint &= "," & DR("tb1_M031")
                    WkPrint &= "," & DR("tb1_M032")

                    tw.WriteLine(CNM_CUT(WkPrint))
                    OUTCNT += 1
                Loop
            End If
            tw.Close()
            SWFLG = False

            Exit Try
        Catch ex As Exception
            Throw New Exception("未FD0203 " & ex.Message, ex)
        Finally
            If SWFLG Then tw.Close()
            ' Same rule as 未FD0202: zero rows plus an empty file removes it, and any other case
            ' adds OUTCNT to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        未FD0203 = True
    End Function
    ''' <summary>
    ''' Appends record type 07001, with the same columns and formatting as 未FD0201 but read from
    ''' 様式7M.
    ''' </summary>
    Public Function 未FD0701(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQLtext As String = ""
        Dim WkPrint As String = ""
        Dim SWFLG As Boolean = False
        SQLtext = "select "
        SQLtext += " tb1.年度 As tb1_年度"
        SQLtext += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtext += ",tb1.保険者番号 As tb1_保険者番号"
        SQLtext += ",tb1.M011 As tb1_M011"
        SQLtext += ",tb1.M012 As tb1_M012"
        SQLtext += ",tb1.M013 As tb1_M013"
        SQLtext += ",tb1.M017 As tb1_M017"
        SQLtext += ",tb1.M018 As tb1_M018"
        SQLtext += ",tb1.M019 As tb1_M019"
        SQLtext += ",tb1.M020 As tb1_M020"
        SQLtext += " from 様式7M As tb1 "
        SQLtext += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                 & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                 & "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLtext += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        未FD0701 = False
        Dim jisEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Appends rather than overwrites, so calling this first leaves any previous contents of
        ' pPATH in place.
        Dim tw As New System.IO.StreamWriter(pPATH, True, jisEncode)
        SWFLG = True
        Try
            OUTCNT = 0
            'DBの指定
            DR = DBC.ExecuteSql2(SQLtext)
            If DR.HasRows Then
                '読込
                Do While DR.Read()
                    Dim S処理年度 As Date = DR("tb1_年度") '処理年度
                    Dim S市町村名 As String = DR("tb1_年度")
                    Dim S具連保 As String = DR("tb1_都道府県番号")
                    Dim W保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If W保険者番号 = "0" Then W保険者番号 = ""
                    Dim 保険者番号5桁 As String = Val(CStr(If(W保険者番号 <> "", W保険者番号, DR("tb1_保険者番号")))).ToString("000")

                    WkPrint = ""
                    ' The key layout matches 02001, with prefix "07001" marking the 様式7M source.
                    WkPrint &= """" & "07001" & S処理年度.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & 保険者番号5桁 & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M011")) OrElse DR("tb1_M011") = " ", "", DR("tb1_M011")) & """"
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M012")) AndAlso DR("tb1_M012").Length > 0, """" & DR("tb1_M012") & """", "")
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "JJ")), 0) '和暦変換
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "MM")), 0)
                    WkPrint &= "," & If(Not IsDBNull(DR("tb1_M013")), Val(GetWareki2(DR("tb1_M013"), "DD")), 0)
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M017")) OrElse DR("tb1_M017") = " ", "", DR("tb1_M017")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M018")) OrElse DR("tb1_M018") = " ", "", DR("tb1_M018")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M019")) OrElse DR("tb1_M019") = " ", "", DR("tb1_M019")) & """"
                    WkPrint &= ",""" & If(IsDBNull(DR("tb1_M020")) OrElse DR("tb1_M020") = " ", "", DR("tb1_M020")) & """"


                    ' Each formatted line goes through CNM_CUT before it is written.
                    tw.WriteLine(CNM_CUT(WkPrint))
                    OUTCNT += 1
                Loop
            End If
            tw.Close()
            SWFLG = False

            Exit Try
        Catch ex As Exception
            Throw New Exception("未FD0701 " & ex.Message, ex)
        Finally
            If SWFLG Then tw.Close()
            ' Deletes only a file that is still empty, so the 02xxx lines appended earlier survive
            ' when 様式7M has no matching row.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If DR IsNot Nothing Then DR.Dispose()
        End Try
        未FD0701 = True
    End Function

End Class
