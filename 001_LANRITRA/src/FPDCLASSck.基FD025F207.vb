' Exports rows of table 様式24HF2 for one year, prefecture number and insurer number as
' comma-separated lines appended to a text file, with one function for each record kind from 5F207
' to 5F211. Every function follows the same sequence: build the SELECT, open the file for
' appending in code page 932, read rows through DBC.ExecuteSql2, and write one line per row
' through CNM_CUT. It then closes the file, removes it if it is still empty, and disposes the
' reader. OUTCNT is reset at the start of each call and holds that call's row count, while CHKCNT
' accumulates counts across calls, so several functions can append to the same path one after
' another. The functions differ in the record prefix, the columns chosen for the six value fields
' and the exception message prefix.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Appends one 5F207 line per matching row, with A421, A422, A423, A034, A035 and A036 as its
    ''' six value fields. It returns True whenever it returns at all, because any failure inside the
    ''' Try is rethrown rather than turned into False.
    ''' </summary>
    Public Function 基FD025F207(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim pRET As Boolean = False                 'True:該当あり False:該当なし
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim strw As String = ""
        Dim strocnt As Boolean = False
        '抽出データ取得
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"
        SQLstr = SQLstr & ",tb1.A421 As tb1_A421"
        SQLstr = SQLstr & ",tb1.A422 As tb1_A422"
        SQLstr = SQLstr & ",tb1.A423 As tb1_A423"
        SQLstr = SQLstr & ",tb1.A034 As tb1_A034"
        SQLstr = SQLstr & ",tb1.A035 As tb1_A035"
        SQLstr = SQLstr & ",tb1.A036 As tb1_A036"

        SQLstr = SQLstr & " from 様式24HF2 As tb1 "
        ' The year is compared as a quoted string literal, and each single quote is doubled so
        ' that a quote in pﾈﾝﾄﾞ cannot end the literal early.
        SQLstr = SQLstr & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val turns the prefecture and insurer arguments into numbers before they are embedded
        ' unquoted, keeping leading digits and dropping the rest: "13abc" becomes 13, and an empty
        ' or non-numeric string becomes 0.
        SQLstr = SQLstr & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The WHERE clause already fixes all three key columns, so this ordering only matters when
        ' the table holds several rows with the same key.
        SQLstr = SQLstr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F207 = False
        ' Code page 932 is Shift_JIS, so any Japanese text in the output lines is written in that
        ' encoding rather than UTF-8.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer opens in append mode and creates the file if needed. It is created before the
        ' Try, so if opening fails the Finally does not run and the error surfaces without the
        ' function-name prefix. strocnt records that the writer is still open.
        Dim objSW As New StreamWriter(pPATH, True, enc) : strocnt = True
        Try
            ' OUTCNT is shared state, reset here so that the Finally sees only this call's row
            ' count.
            OUTCNT = 0
            ' The returned reader is released by dr.Dispose in the Finally.
            dr = DBC.ExecuteSql2(SQLstr)   'SQL実行(datareader)
            If dr.HasRows Then
                Do While dr.Read()
                    ' The year column is converted implicitly to Date, so it must hold a value
                    ' that converts to a date; otherwise the conversion throws and the Catch wraps
                    ' the error.
                    Dim wDATE As Date = dr("tb1_年度")
                    Dim wNENDO As String = dr("tb1_年度")
                    Dim w都道府県番号 As String = dr("tb1_都道府県番号")
                    ' Refer is called with the insurer master table, column OLDHCD and the
                    ' condition HCD equal to this row's insurer number. When its string result is
                    ' usable, it takes precedence over the row's own number.
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    Dim w保険者番号cut As String
                    ' A result of "0" is treated the same as an empty result, so the row's own
                    ' insurer number is used instead.
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    ' The chosen number is padded to at least three digits: a looked-up "12" gives
                    ' "012", and with no usable lookup an insurer number of 7 gives "007". The
                    ' format pads but never truncates, so 1234 stays "1234" and makes the key
                    ' longer.
                    w保険者番号cut = Val(If(w保険者番号 <> "", w保険者番号, dr("tb1_保険者番号"))).ToString("000")

                    strw = ""
                    ' The quoted key is the record kind, then the last two digits of the
                    ' four-digit year, then the prefecture number padded to two digits, then the
                    ' insurer part. Prefecture 1 and insurer 7 give "5F207", the two year digits,
                    ' then "01007".
                    strw = strw & """5F207" & wDATE.ToString("yyyy").Substring(2, 2) _
                                            & Val(dr("tb1_都道府県番号")).ToString("00") _
                                            & w保険者番号cut & """"
                    ' The value fields follow the key in this fixed order, each preceded by a
                    ' comma and taken from the reader's value converted to text.
                    strw = strw & "," & dr("tb1_A421")
                    strw = strw & "," & dr("tb1_A422")
                    strw = strw & "," & dr("tb1_A423")
                    strw = strw & "," & dr("tb1_A034")
                    strw = strw & "," & dr("tb1_A035")
                    strw = strw & "," & dr("tb1_A036")

                    ' The whole line passes through CNM_CUT before it is written, and OUTCNT
                    ' counts lines written rather than rows read.
                    objSW.WriteLine(CNM_CUT(strw))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            ' Closing here flushes the buffered lines before the Finally measures the file length,
            ' and clearing strocnt stops the Finally from closing the writer a second time.
            objSW.Close() : strocnt = False
            ' Exit Try jumps straight to the Finally, which runs on both the normal path and the
            ' failure path.
            Exit Try
        Catch ex As Exception
            ' The function name is prefixed to the message and the original exception is kept as
            ' the inner exception, so the caller can tell which record kind failed.
            Throw New Exception("基FD025F207 " & ex.Message, ex)
        Finally
            ' On the failure path the writer is still open, and closing it here flushes any lines
            ' already written so the empty-file check below sees them.
            If strocnt = True Then
                objSW.Close()
            End If
            ' With no rows written, the file at pPATH is deleted only while it is empty, so records
            ' that earlier calls appended to the same path are kept. This also runs after an
            ' exception. A failure before the first row removes an empty file, and a failure later
            ' still adds the partial count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)                  'FILE削除
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' dr stays Nothing if ExecuteSql2 failed, which is why it is checked before disposing.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基FD025F207 = True
    End Function
    ''' <summary>
    ''' Appends one 5F208 line per matching row, using the same key layout as 5F207, followed by
    ''' three fixed zeros and the values of A044, A045 and A046, for six value fields in all.
    ''' </summary>
    Public Function 基FD025F208(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim pRET As Boolean = False                 'True:該当あり False:該当なし
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim strw As String = ""
        Dim strocnt As Boolean = False
        '抽出データ取得
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"

        SQLstr = SQLstr & ",tb1.A044 As tb1_A044"
        SQLstr = SQLstr & ",tb1.A045 As tb1_A045"
        SQLstr = SQLstr & ",tb1.A046 As tb1_A046"

        SQLstr = SQLstr & " from 様式24HF2 As tb1 "
        SQLstr = SQLstr & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLstr = SQLstr & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F208 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSW As New StreamWriter(pPATH, True, enc) : strocnt = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQLstr)   'SQL実行(datareader)
            If dr.HasRows Then
                Do While dr.Read()
                    Dim wDATE As Date = dr("tb1_年度")
                    Dim wNENDO As String = dr("tb1_年度")
                    Dim w都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    Dim w保険者番号cut As String
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    w保険者番号cut = Val(If(w保険者番号 <> "", w保険者番号, dr("tb1_保険者番号"))).ToString("000")

                    strw = ""
                    strw = strw & """5F208" & wDATE.ToString("yyyy").Substring(2, 2) _
                                            & Val(dr("tb1_都道府県番号")).ToString("00") _
                                            & w保険者番号cut & """"
                    ' The first three value slots hold the constant 0 instead of table columns,
                    ' which keeps these lines at the same field count as 5F207.
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"

                    strw = strw & "," & dr("tb1_A044")
                    strw = strw & "," & dr("tb1_A045")
                    strw = strw & "," & dr("tb1_A046")

                    objSW.WriteLine(CNM_CUT(strw))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objSW.Close() : strocnt = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD025F208 " & ex.Message, ex)
        Finally
            If strocnt = True Then
                objSW.Close()
            End If
            ' As in 基FD025F207, an empty result deletes the file only while it is empty, keeping
            ' earlier appended records.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)                  'FILE削除
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基FD025F208 = True
    End Function
    ''' <summary>
    ''' Follows the same steps as 基FD025F208 but with record kind 5F209, taking A184, A185 and A186
    ''' as the last three value fields after the three zeros.
    ''' </summary>
    Public Function 基FD025F209(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim pRET As Boolean = False                 'True:該当あり False:該当なし
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim strw As String = ""
        Dim strocnt As Boolean = False
        '抽出データ取得
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"

        SQLstr = SQLstr & ",tb1.A184 As tb1_A184"
        SQLstr = SQLstr & ",tb1.A185 As tb1_A185"
        SQLstr = SQLstr & ",tb1.A186 As tb1_A186"

        SQLstr = SQLstr & " from 様式24HF2 As tb1 "
        SQLstr = SQLstr & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLstr = SQLstr & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F209 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSW As New StreamWriter(pPATH, True, enc) : strocnt = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQLstr)   'SQL実行(datareader)
            If dr.HasRows Then
                Do While dr.Read()
                    Dim wDATE As Date = dr("tb1_年度")
                    Dim wNENDO As String = dr("tb1_年度")
                    Dim w都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    Dim w保険者番号cut As String
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    w保険者番号cut = Val(If(w保険者番号 <> "", w保険者番号, dr("tb1_保険者番号"))).ToString("000")

                    strw = ""
                    strw = strw & """5F209" & wDATE.ToString("yyyy").Substring(2, 2) _
                                            & Val(dr("tb1_都道府県番号")).ToString("00") _
                                            & w保険者番号cut & """"
                    ' As in 5F208, three constant zeros come before the selected columns.
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"

                    strw = strw & "," & dr("tb1_A184")
                    strw = strw & "," & dr("tb1_A185")
                    strw = strw & "," & dr("tb1_A186")

                    objSW.WriteLine(CNM_CUT(strw))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objSW.Close() : strocnt = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD025F209 " & ex.Message, ex)
        Finally
            If strocnt = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)                  'FILE削除
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基FD025F209 = True
    End Function
    ''' <summary>
    ''' Follows the same steps as 基FD025F209 but with record kind 5F210, taking A194, A195 and A196
    ''' as the last three value fields.
    ''' </summary>
    Public Function 基FD025F210(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim pRET As Boolean = False                 'True:該当あり False:該当なし
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim strw As String = ""
        Dim strocnt As Boolean = False
        '抽出データ取得
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"

        SQLstr = SQLstr & ",tb1.A194 As tb1_A194"
        SQLstr = SQLstr & ",tb1.A195 As tb1_A195"
        SQLstr = SQLstr & ",tb1.A196 As tb1_A196"

        SQLstr = SQLstr & " from 様式24HF2 As tb1 "
        SQLstr = SQLstr & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLstr = SQLstr & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F210 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSW As New StreamWriter(pPATH, True, enc) : strocnt = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQLstr)   'SQL実行(datareader)
            If dr.HasRows Then
                Do While dr.Read()
                    Dim wDATE As Date = dr("tb1_年度")
                    Dim wNENDO As String = dr("tb1_年度")
                    Dim w都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    Dim w保険者番号cut As String
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    w保険者番号cut = Val(If(w保険者番号 <> "", w保険者番号, dr("tb1_保険者番号"))).ToString("000")

                    strw = ""
                    strw = strw & """5F210" & wDATE.ToString("yyyy").Substring(2, 2) _
                                            & Val(dr("tb1_都道府県番号")).ToString("00") _
                                            & w保険者番号cut & """"
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"
                    strw = strw & "," & "0"

                    strw = strw & "," & dr("tb1_A194")
                    strw = strw & "," & dr("tb1_A195")
                    strw = strw & "," & dr("tb1_A196")

                    objSW.WriteLine(CNM_CUT(strw))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objSW.Close() : strocnt = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD025F210 " & ex.Message, ex)
        Finally
            If strocnt = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)                  'FILE削除
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基FD025F210 = True
    End Function
    ''' <summary>
    ''' Appends one 5F211 line per matching row with six value fields: A431, A432, A433, A054, a
    ''' constant 0, and then A056.
    ''' </summary>
    Public Function 基FD025F211(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim pRET As Boolean = False                 'True:該当あり False:該当なし
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQLstr As String = ""
        Dim strw As String = ""
        Dim strocnt As Boolean = False
        '抽出データ取得
        SQLstr = "select "
        SQLstr = SQLstr & " tb1.年度 As tb1_年度"
        SQLstr = SQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr = SQLstr & ",tb1.保険者番号 As tb1_保険者番号"
        SQLstr = SQLstr & ",tb1.A431 As tb1_A431"
        SQLstr = SQLstr & ",tb1.A432 As tb1_A432"
        SQLstr = SQLstr & ",tb1.A433 As tb1_A433"

        SQLstr = SQLstr & ",tb1.A054 As tb1_A054"
        SQLstr = SQLstr & ",tb1.A056 As tb1_A056"

        SQLstr = SQLstr & " from 様式24HF2 As tb1 "
        SQLstr = SQLstr & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQLstr = SQLstr & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQLstr = SQLstr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F211 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objSW As New StreamWriter(pPATH, True, enc) : strocnt = True
        Try
            OUTCNT = 0
            dr = DBC.ExecuteSql2(SQLstr)   'SQL実行(datareader)
            If dr.HasRows Then
                Do While dr.Read()
                    Dim wDATE As Date = dr("tb1_年度")
                    Dim wNENDO As String = dr("tb1_年度")
                    Dim w都道府県番号 As String = dr("tb1_都道府県番号")
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    Dim w保険者番号cut As String
                    If w保険者番号 = "0" Then w保険者番号 = ""
                    w保険者番号cut = Val(If(w保険者番号 <> "", w保険者番号, dr("tb1_保険者番号"))).ToString("000")

                    strw = ""
                    strw = strw & """5F211" & wDATE.ToString("yyyy").Substring(2, 2) _
                                            & Val(dr("tb1_都道府県番号")).ToString("00") _
                                            & w保険者番号cut & """"
                    strw = strw & "," & dr("tb1_A431")
                    strw = strw & "," & dr("tb1_A432")
                    strw = strw & "," & dr("tb1_A433")
                    strw = strw & "," & dr("tb1_A054")
                    ' The fifth value slot is the constant 0 rather than a table column, which
                    ' places A056 in the sixth position to match the six-field layout of the other
                    ' record kinds.
                    strw = strw & "," & "0"

                    strw = strw & "," & dr("tb1_A056")

                    objSW.WriteLine(CNM_CUT(strw))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            objSW.Close() : strocnt = False
            Exit Try
        Catch ex As Exception
            Throw New Exception("基FD025F211 " & ex.Message, ex)
        Finally
            If strocnt = True Then
                objSW.Close()
            End If
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)                  'FILE削除
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        基FD025F211 = True
    End Function

End Class
