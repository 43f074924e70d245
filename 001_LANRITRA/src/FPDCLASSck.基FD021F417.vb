Imports System.Net.NetworkInformation
Imports CHKIB.ClsCSV
Imports System.Text
Imports System.IO

Partial Public Class FPDCLASSck
    Public Function 基FD021F417(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WW As String = ""
        Dim uValue As Boolean = False

        'SQL
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H152I As tb1_H152I"
        SQL += ",tb1.H155I As tb1_H155I"
        SQL += ",tb1.H158I As tb1_H158I"
        SQL += " from 様式21HF42 As tb1 "
        SQL += "  where tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '戻り値
        基FD021F417 = False

        'ファイル出力設定
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        ' The writer opens in append mode with code page 932 (Shift-JIS) before the Try, so a
        ' failure to open propagates as it is and skips the count and delete logic in Finally.
        uValue = True
        Try
            'データ取得
            OUTCNT = 0

            ' OUTCNT is already 0 when the query runs, so if ExecuteSql2 throws, Finally still
            ' sees zero rows and may delete an empty file at pPATH.
            OdbcDr = DBC.ExecuteSql2(SQL)
            If OdbcDr.HasRows = True Then
                Do Until OdbcDr.Read = False

                    ' The year column must convert to Date, because only its year, cut to two
                    ' digits, goes into the key.
                    Dim w_年度 As Date = OdbcDr.Item("tb1_年度")
                    Dim w_自治体番号 As String = OdbcDr.Item("tb1_年度")
                    Dim w_県番号 As String = OdbcDr.Item("tb1_都道府県番号")
                    ' A value of "0" from the 保険者マスタ lookup counts as absent, so the table's own
                    ' insurer number is used instead.
                    Dim w_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcDr.Item("tb1_保険者番号"))
                    If w_保険者番号 = "0" Then
                        w_保険者番号 = ""
                    End If
                    ' Val followed by the "000" format gives three digits, so "12" becomes "012"
                    ' and non-numeric text becomes "000"; a number above 999 makes the key longer.
                    Dim w_保険者番号3 As String = Val(If(w_保険者番号 <> "", w_保険者番号, OdbcDr.Item("tb1_保険者番号"))).ToString("000")


                    WW = ""
                    ' Key example: fiscal 2010, prefecture 13 and insurer 12 give "1F4291013012".
                    ' Years a century apart give the same two digits.
                    WW += """1F429" & w_年度.ToString("yyyy").Substring(2, 2) & Val(OdbcDr.Item("tb1_都道府県番号")).ToString("00") & w_保険者番号3 & """"                  '1	コメント	
                    WW += "," & 0                          '2	リードコメント			+1
                    WW += "," & 0                          '3	都市コード			+1
                    WW += "," & OdbcDr.Item("tb1_H152I")   '4   発行人数								
                    WW += "," & 0                          '5	発行都道府県内						
                    WW += "," & 0                          '6   発行都道府県外
                    WW += "," & OdbcDr.Item("tb1_H155I")   '7	換算	
                    WW += "," & 0                          '8   入院外（げん）数
                    WW += "," & 0                          '9	入院外（後期）数
                    WW += "," & OdbcDr.Item("tb1_H158I")   '10	合計	

                    ' CNM_CUT is applied to the whole line before it is written, and OUTCNT rises
                    ' only after the write succeeds, so a failing row is not counted.
                    sw.WriteLine(CNM_CUT(WW))
                    OUTCNT += 1

                Loop
            End If
            ' Closing here flushes the appended lines, and clearing uValue stops Finally from
            ' closing the writer a second time.
            sw.Close()
            uValue = False

        Catch ex As Exception
            ' The method name is prefixed to the message and the cause is kept as the inner
            ' exception. Because this rethrows, the function returns True or throws, never False.
            Throw New Exception("基FD021F417 " & ex.Message, ex)
        Finally
            ' The writer is still open here only when an exception skipped the normal close.
            If uValue = True Then

                sw.Close()

            End If
            ' Because the writer appends, a file that already held lines survives a call that adds
            ' none; only a zero-length file is deleted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is a running total across calls, so each call adds its own OUTCNT here.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed whether reading finished or failed, and the variable is
            ' cleared afterwards.
            If OdbcDr IsNot Nothing Then
                OdbcDr.Dispose()
            End If
            OdbcDr = Nothing
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Follows the same flow as 基FD021F417, but reads 様式21HF43 and writes the prefix "1F430".
    ''' H192I, H195I and H198I fill the fourth, seventh and tenth fields.
    ''' </summary>
    Public Function 基FD021F418(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim WW As String = ""
        Dim uValue As Boolean = False

        'SQL
        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H192I As tb1_H192I"
        SQL += ",tb1.H195I As tb1_H195I"
        SQL += ",tb1.H198I As tb1_H198I"
        SQL += " from 様式21HF43 As tb1 "
        ' As in 基FD021F417, the prefecture and insurer numbers go into the statement unchanged,
        ' without the Val conversion that 基FD021F406 applies.
        SQL += "  where tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        '戻り値
        基FD021F418 = False

        'ファイル出力設定
        Dim sw As StreamWriter = New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        uValue = True
        Try
            'データ取得
            OUTCNT = 0

            OdbcDr = DBC.ExecuteSql2(SQL)
            If OdbcDr.HasRows = True Then
                Do Until OdbcDr.Read = False

                    Dim w_年度 As Date = OdbcDr.Item("tb1_年度")
                    Dim w_自治体番号 As String = OdbcDr.Item("tb1_年度")
                    Dim w_県番号 As String = OdbcDr.Item("tb1_都道府県番号")
                    Dim w_保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcDr.Item("tb1_保険者番号"))
                    If w_保険者番号 = "0" Then
                        w_保険者番号 = ""
                    End If
                    Dim w_保険者番号3 As String = Val(If(w_保険者番号 <> "", w_保険者番号, OdbcDr.Item("tb1_保険者番号"))).ToString("000")

                    WW = ""
                    ' Key example: fiscal 2010, prefecture 13 and insurer 12 give "1F4301013012".
                    ' The other fields keep the positions of 基FD021F417.
                    WW += """1F430" & w_年度.ToString("yyyy").Substring(2, 2) & Val(OdbcDr.Item("tb1_都道府県番号")).ToString("00") & w_保険者番号3 & """"                   '1	コメント
                    WW += "," & 0                          '2	リードコメント			+1
                    WW += "," & 0                          '3	都市コード			+1
                    WW += "," & OdbcDr.Item("tb1_H192I")   '4   発行人数								
                    WW += "," & 0                          '5	発行都道府県内						
                    WW += "," & 0                          '6   発行都道府県外
                    WW += "," & OdbcDr.Item("tb1_H195I")   '7	換算	
                    WW += "," & 0                          '8   入院外（げん）数
                    WW += "," & 0                          '9	入院外（後期）数
                    WW += "," & OdbcDr.Item("tb1_H198I")   '10	合計	


                    sw.WriteLine(CNM_CUT(WW))
                    OUTCNT += 1

                Loop
            End If
            sw.Close()
            uValue = False

        Catch ex As Exception
            Throw New Exception("基FD021F418 " & ex.Message, ex)
        Finally
            If uValue = True Then

                sw.Close()

            End If
            ' The same rule as 基FD021F417 applies: only an empty file left by a call that wrote no
            ' rows is removed.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If OdbcDr IsNot Nothing Then
                OdbcDr.Dispose()
            End If
            OdbcDr = Nothing
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Deletes the row with that year, prefecture and insurer from 様式21HF42 for each used CONTL
    ''' column whose entries 106 and 15 are 1 and 0. It returns True or throws.
    ''' </summary>
    Public Function 基FD021F42削() As Boolean
        基FD021F42削 = False
        Try


            Dim sSQL As String = ""
            ' CONTL is walked along its second dimension, and the first column with an empty entry
            ' 0 ends the walk, so used columns must be packed from index 0.
            For i = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then
                    Exit For
                End If

                '１レコードづつのチェック
                '基本
                If CONTL(106, i) = 1 And CONTL(15, i) = 0 Then
                    Dim pDATA As String = CONTL(1, i)
                    ' Entry 1 must start with eight digits in yyyyMMdd order, so "20100401" is
                    ' parsed as "2010/04/01". Assigning the Date to a String turns it back into
                    ' text in the current culture's date format for the WHERE clause. A shorter
                    ' entry makes Substring throw, and Catch rethrows it.
                    Dim p年度 As String = Date.Parse(pDATA.Substring(0, 4) + "/" + pDATA.Substring(4, 2) + "/" + pDATA.Substring(6, 2))

                    sSQL = ""
                    sSQL += "DELETE FROM 様式21HF42"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & p年度 & "'"
                    ' Entries 2 and 3 go into the statement as they stand, so they must hold plain
                    ' numeric text.
                    sSQL += " AND 都道府県番号 = " & CONTL(2, i)
                    sSQL += " AND 保険者番号 = " & CONTL(3, i)

                    ' Each deletion runs as soon as its column is checked, so an exception partway
                    ' through leaves the earlier deletions in place.
                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F42削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F42削 " & ex.Message, ex)
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Inserts a row holding only year, prefecture and insurer into 様式21HF42. This happens for each
    ''' used CONTL column of the given prefecture whose entries 106 and 15 are both 1 and for which
    ''' Exist returns True.
    ''' </summary>
    Public Function 基FD021F42前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F42前 = False
        Try
            Dim sSQL As String = ""

            ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ passes through Val and is padded to two digits, so "7" and "07" both
            ' compare as "07" against entry 2. The test uses And rather than AndAlso, so Exist and
            ' Decimal.Parse of entry 3 run for every used column, and a non-numeric entry 3 throws
            ' even for another prefecture.
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If


                '１レコードづつのチェック
                '基本
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF42", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(15, i) = 1 Then
                    sSQL = ""
                    sSQL += "Insert Into 様式21HF42"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ") Values  ("
                    ' A blank or all-space year is inserted as null; any other value goes in
                    ' quoted, exactly as passed.
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, i)
                    sSQL += "," & CONTL(3, i)
                    sSQL += ")"

                    ' Between this method and 基FD021F42削, entry 15 decides the outcome for columns
                    ' whose entry 106 is 1: 0 leads to deletion and 1 to insertion.
                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F42前 = True
        Catch ex As Exception
            ' Failures are rethrown with the method name. On success, no Return follows, so the
            ' function returns the True assigned to its name.
            Throw New Exception("基FD021F42前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works like 基FD021F42削, but selects columns by entry 19 instead of 15 and deletes from
    ''' 様式21HF42N.
    ''' </summary>
    Public Function 基FD021F42続削() As Boolean
        基FD021F42続削 = False
        Try


            Dim sSQL As String = ""
            For i = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then
                    Exit For
                End If

                '１レコードづつのチェック
                '継続
                If CONTL(106, i) = 1 And CONTL(19, i) = 0 Then
                    Dim pDATA As String = CONTL(1, i)
                    Dim p年度 As String = Date.Parse(pDATA.Substring(0, 4) + "/" + pDATA.Substring(4, 2) + "/" + pDATA.Substring(6, 2))

                    sSQL = ""
                    sSQL += "DELETE FROM 様式21HF42N"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & p年度 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, i)
                    sSQL += " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F42続削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F42続削 " & ex.Message, ex)
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Works like 基FD021F42前 for 様式21HF42N: Exist is checked against that table, and entry 19 must
    ''' be 1.
    ''' </summary>
    Public Function 基FD021F42続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F42続前 = False
        Try
            Dim sSQL As String = ""

            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If


                '１レコードづつのチェック
                '継続
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF42N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(19, i) = 1 Then
                    sSQL = ""
                    sSQL += "Insert Into 様式21HF42N"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ") Values  ("
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, i)
                    sSQL += "," & CONTL(3, i)
                    sSQL += ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F42続前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F42続前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works like 基FD021F42削, but deletes from 様式21HF43, still selecting columns where entry 106 is
    ''' 1 and entry 15 is 0.
    ''' </summary>
    Public Function 基FD021F43削() As Boolean
        基FD021F43削 = False
        Try


            Dim sSQL As String = ""
            For i = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then
                    Exit For
                End If

                '１レコードづつのチェック
                '基本
                If CONTL(106, i) = 1 And CONTL(15, i) = 0 Then
                    Dim pDATA As String = CONTL(1, i)
                    ' The same yyyyMMdd parsing applies here, so entry 1 must hold at least eight
                    ' characters.
                    Dim p年度 As String = Date.Parse(pDATA.Substring(0, 4) + "/" + pDATA.Substring(4, 2) + "/" + pDATA.Substring(6, 2))

                    sSQL = ""
                    sSQL += "DELETE FROM 様式21HF43"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & p年度 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, i)
                    sSQL += " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F43削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F43削 " & ex.Message, ex)
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Counterpart of 基FD021F43削: inserts key rows into 様式21HF43 where entries 106 and 15 are 1. It
    ''' uses the same prefecture padding and Exist check as 基FD021F42前.
    ''' </summary>
    Public Function 基FD021F43前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F43前 = False
        Try
            Dim sSQL As String = ""

            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If


                '１レコードづつのチェック
                '基本
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF43", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(15, i) = 1 Then
                    sSQL = ""
                    sSQL += "Insert Into 様式21HF43"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ") Values  ("
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, i)
                    sSQL += "," & CONTL(3, i)
                    sSQL += ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F43前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F43前 " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Continuation delete for 様式21HF43N, applied to columns whose entry 106 is 1 and entry 19 is
    ''' 0.
    ''' </summary>
    Public Function 基FD021F43続削() As Boolean
        基FD021F43続削 = False
        Try


            Dim sSQL As String = ""
            For i = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, i) = "" Then
                    Exit For
                End If

                '１レコードづつのチェック
                '継続
                If CONTL(106, i) = 1 And CONTL(19, i) = 0 Then
                    Dim pDATA As String = CONTL(1, i)
                    Dim p年度 As String = Date.Parse(pDATA.Substring(0, 4) + "/" + pDATA.Substring(4, 2) + "/" + pDATA.Substring(6, 2))

                    sSQL = ""
                    sSQL += "DELETE FROM 様式21HF43N"
                    sSQL += " WHERE "
                    sSQL += "年度 = '" & p年度 & "'"
                    sSQL += " AND 都道府県番号 = " & CONTL(2, i)
                    sSQL += " AND 保険者番号 = " & CONTL(3, i)

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F43続削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F43続削 " & ex.Message, ex)
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Continuation insert for 様式21HF43N, applied where entries 106 and 19 are 1. As in the other
    ''' insert methods, success returns the True held in the function name.
    ''' </summary>
    Public Function 基FD021F43続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F43続前 = False
        Try
            Dim sSQL As String = ""

            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If


                '１レコードづつのチェック
                '継続
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF43N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(19, i) = 1 Then
                    sSQL = ""
                    sSQL += "Insert Into 様式21HF43N"
                    sSQL += "  ("
                    sSQL += "年度"
                    sSQL += ",都道府県番号"
                    sSQL += ",保険者番号"
                    sSQL += ") Values  ("
                    sSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    sSQL += "," & CONTL(2, i)
                    sSQL += "," & CONTL(3, i)
                    sSQL += ")"

                    Dim iRet As Integer = DBC.ExecuteSql5(sSQL)
                End If
            Next
            基FD021F43続前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F43続前 " & ex.Message, ex)
        End Try
    End Function

End Class
