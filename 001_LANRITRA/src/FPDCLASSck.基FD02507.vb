' The six public functions each read rows of table 様式24H for one year, prefecture number and
' insurer number, and append one Shift_JIS (code page 932) CSV line per row to the file at pPATH.
' Each line starts with a quoted 12-digit key (five-digit record code, two-digit year, two-digit
' prefecture, three-digit insurer number), followed by six numeric fields, some fixed at 0. All of
' them share the class fields OUTCNT, which each call resets and counts for its own rows, and
' CHKCNT, a running total that grows across calls. They use DBC.ExecuteSql2 for the query, Refer
' for the insurer-master lookup and CNM_CUT on each finished line; a normal exit returns True, and
' any failure inside the Try raises a wrapped exception rather than returning False.
Imports System.Data.Odbc
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends record type 02507: three zero fields, then H034, a zero, then H036, one line per
    ''' matching row of 様式24H.
    ''' </summary>
    Public Function 基FD02507(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        ' Stays Nothing until the query runs, so the Finally block can dispose it only when a
        ' reader was actually obtained.
        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        ' Tracks whether the writer is still open: set True right after opening and False only
        ' after the normal close, so Finally closes the file only when an exception skipped that
        ' close.
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H034 As tb1_H034"
        SQLtxt &= ",tb1.H036 As tb1_H036"

        SQLtxt &= " from 様式24H As tb1 "
        ' The year goes in as a quoted literal with each single quote doubled, while both numbers
        ' pass through Val, so only a number reaches the SQL text: "13" gives 13, "012abc" gives
        ' 12 and non-numeric text gives 0, which usually matches no row.
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' All three sort columns are pinned by the WHERE clause, so the order only matters when
        ' several rows share the same key.
        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02507 = False
        ' Code page 932 is Shift_JIS, so each character of the Japanese text is written in the
        ' one- or two-byte form of that encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The True argument opens in append mode. Because the writer is created before the Try, a
        ' failure to open propagates unwrapped, and neither OUTCNT nor CHKCNT is touched.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            ' Reset inside the Try so the Finally test sees only this call's rows, even when an
            ' earlier function in the chain left a count behind.
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                ' Read advances one row and returns False after the last, which ends the loop; the
                ' HasRows check above skips it entirely when nothing matched.
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    ' The year column is converted implicitly to Date; a value that cannot convert
                    ' throws, and the exception is wrapped below with the function name.
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer number; a result of "0" is
                    ' treated like an empty one, so the key falls back to the row's own number.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    ' Val then the "000" format zero-pads to three digits: OLDHCD "45" gives
                    ' "045"; with no OLDHCD, insurer 7 gives "007". A value of 1000 or more prints
                    ' every digit, which widens the key.
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")

                    dataRecord = ""
                    ' Worked key: code 02507, year 2023 gives "23", prefecture 1 gives "01",
                    ' insurer "007", so the field is "025072301007" including its surrounding
                    ' double quotes.
                    dataRecord = dataRecord & """" & "02507" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Field order is fixed by this append sequence, not by the SELECT list: fields
                    ' 1–3 and 5 are literal zeros, field 4 is H034 and field 6 is H036.
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H034")
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H036")

                    ' CNM_CUT is applied to the whole finished line, key included, and WriteLine
                    ' adds the line terminator.
                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            ' Cleared only after the explicit close, so Finally does not close the writer a second
            ' time.
            bKURIKAESI = False
        Catch ex As Exception
            ' The new message prefixes the function name, and the original exception is kept as
            ' the inner exception so its stack trace survives.
            Throw New Exception("基FD02507 " & ex.Message, ex)
        Finally
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' With no rows written, the file is deleted only while it is empty, so anything it held
            ' before this call is kept. This also happens after an exception raised before the first
            ' row. Otherwise this call's rows, even a partial count after a failure, join the
            ' running total CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the file has been closed and checked, whether or
            ' not an exception occurred.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02507 = True
    End Function
    ''' <summary>
    ''' Appends record type 02508 from 様式24H. Unlike the other five, all six fields come from table
    ''' columns, written as H087, H088, H089 and then the lower-numbered H084, H085, H086.
    ''' </summary>
    Public Function 基FD02508(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H087 As tb1_H087"
        SQLtxt &= ",tb1.H088 As tb1_H088"
        SQLtxt &= ",tb1.H089 As tb1_H089"
        SQLtxt &= ",tb1.H084 As tb1_H084"
        SQLtxt &= ",tb1.H085 As tb1_H085"
        SQLtxt &= ",tb1.H086 As tb1_H086"

        SQLtxt &= " from 様式24H As tb1 "
        ' Same filtering as in 基FD02507: the quoted year has its quotes doubled, and the two
        ' numbers are reduced by Val.
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02508 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode, as in 基FD02507: if no rows are written, an empty file is removed and
        ' earlier content is kept.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    ' As in 基FD02507, a nonzero OLDHCD from the insurer master replaces the row's
                    ' own insurer number in the key.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")

                    dataRecord = ""
                    ' For year 2023, prefecture 13 and insurer 5, the key comes out as
                    ' "025082313005".
                    dataRecord = dataRecord & """" & "02508" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' The written order deliberately differs from the SELECT order: the H087–H089
                    ' group precedes H084–H086.
                    dataRecord &= "," & rs("tb1_H087")
                    dataRecord &= "," & rs("tb1_H088")
                    dataRecord &= "," & rs("tb1_H089")
                    dataRecord &= "," & rs("tb1_H084")
                    dataRecord &= "," & rs("tb1_H085")
                    dataRecord &= "," & rs("tb1_H086")

                    ' Each written line is counted just after it is written, so after a failure
                    ' OUTCNT holds only the lines already written.
                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            ' As in 基FD02507, clearing the flag here keeps Finally from closing the writer twice.
            bKURIKAESI = False
        Catch ex As Exception
            Throw New Exception("基FD02508 " & ex.Message, ex)
        Finally
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' Deletes an empty file on zero rows; otherwise adds this call's rows to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02508 = True
    End Function
    ''' <summary>
    ''' Appends record type 02509: three zero fields followed by H094, H095 and H096 from each
    ''' matching row.
    ''' </summary>
    Public Function 基FD02509(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H094 As tb1_H094"
        SQLtxt &= ",tb1.H095 As tb1_H095"
        SQLtxt &= ",tb1.H096 As tb1_H096"

        SQLtxt &= " from 様式24H As tb1 "
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02509 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode, as in 基FD02507: if no rows are written, an empty file is removed and
        ' earlier content is kept.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    ' Converted to the three-digit form exactly as in 基FD02507, so a lookup result
                    ' of "0" or an empty one falls back to the row's insurer number.
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")


                    dataRecord = ""
                    ' The year part keeps only the last two digits of the four-digit year, so 2019
                    ' and 2119 both give "19".
                    dataRecord = dataRecord & """" & "02509" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' The first three fields are always the literal 0; only the last three carry
                    ' data.
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H094")
                    dataRecord &= "," & rs("tb1_H095")
                    dataRecord &= "," & rs("tb1_H096")

                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            bKURIKAESI = False
        Catch ex As Exception
            ' Wrapped with the function name; since the file is handled in Finally, a partly
            ' written file stays and its count is still added to CHKCNT.
            Throw New Exception("基FD02509 " & ex.Message, ex)
        Finally
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' Deletes an empty file on zero rows; otherwise adds this call's rows to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02509 = True
    End Function
    ''' <summary>
    ''' Appends record type 02510: three zero fields followed by H194, H195 and H196, with the same
    ''' key, lookup and file handling as 基FD02507.
    ''' </summary>
    Public Function 基FD02510(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H194 As tb1_H194"
        SQLtxt &= ",tb1.H195 As tb1_H195"
        SQLtxt &= ",tb1.H196 As tb1_H196"

        SQLtxt &= " from 様式24H As tb1 "
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02510 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode, as in 基FD02507: if no rows are written, an empty file is removed and
        ' earlier content is kept.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    ' The lookup runs once per row, so a query that returns many rows also makes
                    ' that many master lookups.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")


                    dataRecord = ""
                    ' Same key layout with code 02510; for example year 2022, prefecture 47 and
                    ' insurer 120 give "025102247120".
                    dataRecord = dataRecord & """" & "02510" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H194")
                    dataRecord &= "," & rs("tb1_H195")
                    dataRecord &= "," & rs("tb1_H196")

                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            bKURIKAESI = False
        Catch ex As Exception
            Throw New Exception("基FD02510 " & ex.Message, ex)
        Finally
            ' Runs only when an exception left the writer open, so the file handle is still
            ' released before the empty-file check.
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' Deletes an empty file on zero rows; otherwise adds this call's rows to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02510 = True
    End Function
    ''' <summary>
    ''' Appends record type 02511: three zero fields followed by H134, H135 and H136 from each
    ''' matching row.
    ''' </summary>
    Public Function 基FD02511(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H134 As tb1_H134"
        SQLtxt &= ",tb1.H135 As tb1_H135"
        SQLtxt &= ",tb1.H136 As tb1_H136"

        SQLtxt &= " from 様式24H As tb1 "
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02511 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode, as in 基FD02507: if no rows are written, an empty file is removed and
        ' earlier content is kept.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    ' Val gives a Double; a fractional result would be rounded by the "000"
                    ' format, and non-numeric text gives "000".
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")


                    dataRecord = ""
                    ' The prefecture is also reformatted through Val to two digits, so a stored 3
                    ' gives "03" and a value of 100 or more widens the key.
                    dataRecord = dataRecord & """" & "02511" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H134")
                    dataRecord &= "," & rs("tb1_H135")
                    dataRecord &= "," & rs("tb1_H136")

                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            bKURIKAESI = False
        Catch ex As Exception
            Throw New Exception("基FD02511 " & ex.Message, ex)
        Finally
            ' Ensures the file is closed before Finally reads its length; an open writer could
            ' still hold buffered bytes.
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' Deletes an empty file on zero rows; otherwise adds this call's rows to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02511 = True
    End Function
    ''' <summary>
    ''' Appends record type 02512: three zero fields followed by H144, H145 and H146, sharing the
    ''' append-and-count pattern of the other five functions.
    ''' </summary>
    Public Function 基FD02512(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim rs As OdbcDataReader = Nothing
        Dim SQLtxt As String = ""
        Dim dataRecord As String = ""
        Dim bKURIKAESI As Boolean = False


        'SELECT文の生成
        SQLtxt = "select "
        SQLtxt &= " tb1.年度 As tb1_年度"
        SQLtxt &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLtxt &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLtxt &= ",tb1.H144 As tb1_H144"
        SQLtxt &= ",tb1.H145 As tb1_H145"
        SQLtxt &= ",tb1.H146 As tb1_H146"

        SQLtxt &= " from 様式24H As tb1 "
        SQLtxt = SQLtxt & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLtxt = SQLtxt & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLtxt = SQLtxt & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLtxt &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02512 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode, as in 基FD02507: if no rows are written, an empty file is removed and
        ' earlier content is kept.
        Dim sw As New IO.StreamWriter(pPATH, True, enc)
        bKURIKAESI = True
        Try
            OUTCNT = 0
            'SQL文の実行
            rs = DBC.ExecuteSql2(SQLtxt)
            'SELECT実行結果の取得
            If rs.HasRows Then
                Do Until Not rs.Read
                    Dim WK_年度 As Date
                    WK_年度 = rs("tb1_年度")
                    Dim WK_年度S As String
                    WK_年度S = rs("tb1_年度")
                    Dim WK_都道府県番号 As String
                    WK_都道府県番号 = rs("tb1_都道府県番号")
                    Dim wOLDHCD As String
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & rs("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String
                    ' As in the other functions, the key prefers the master's OLDHCD over the
                    ' row's insurer number whenever it is not "0" or empty.
                    w保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, rs("tb1_保険者番号")))).ToString("000")


                    dataRecord = ""
                    ' Same layout with code 02512; for example year 2021, prefecture 1 and insurer
                    ' 1 give "025122101001".
                    dataRecord = dataRecord & """" & "02512" & WK_年度.ToString("yyyy").Substring(2, 2) & Val(rs("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & 0
                    dataRecord &= "," & rs("tb1_H144")
                    dataRecord &= "," & rs("tb1_H145")
                    dataRecord &= "," & rs("tb1_H146")

                    ' Every line goes through CNM_CUT before writing, as in the other five
                    ' functions.
                    sw.WriteLine(CNM_CUT(dataRecord))
                    'CSVファイルに書き込む

                    'SELECT結果のループ終了　で次のＲＥＣＯＲＤ。なければ　rs.Read が False
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            'CSVファイルのクローズ
            sw.Close()
            bKURIKAESI = False
        Catch ex As Exception
            Throw New Exception("基FD02512 " & ex.Message, ex)
        Finally
            If bKURIKAESI = True Then sw.Close() '強制ｸﾛｰｽﾞの場合処理
            ' Deletes an empty file on zero rows; otherwise adds this call's rows to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' Disposed after the count update, so CHKCNT already includes this call's rows when
            ' the reader is released.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        '終了処理
        基FD02512 = True
    End Function
End Class
