''' <summary>
''' Rewrites amount columns of 繰入金額, 様式2M and 様式7M for one 年度 and one 都道府県番号, either for the single
''' 保険者番号 in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ or for every insurer marked SEL = 1 in 保険者マスタ. A caller sets gﾈﾝﾄﾞ,
''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gets a connection through New(_db) or Open, and then calls the
''' update methods. Each update method reads the matching rows and sends one UPDATE per row, keyed
''' by PKSEQ. 未02更 and 未07更 copy values that 未繰入金額更 writes into 繰入金額, so 未繰入金額更 has to run first.
''' Refer and Refer2 perform the single-value lookups these updates need, and Refer uses GetValue to
''' turn NULL into "0" or "".
''' </summary>
Public Class ClsKousin
    ''' <summary>
    ''' Part of every WHERE clause in the three update methods, whichever gikbn1 is passed.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Used only when gikbn1 is 0; with gikbn1 = 1 the selection ignores it and relies on SEL in
    ''' 保険者マスタ.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Public gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Concatenated into the queries as text, so the date format of the current culture decides the
    ''' literal the database compares against 年度; the same holds for wNENDO in the lookups.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    Private gchkkey As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Declared without a type, so it can hold either OdbcDbIf or OdbcDbIf2, and calls such as
    ''' ExecuteSql2 are resolved at run time.
    ''' </summary>
    Dim db '省かないこと！！ OdbcDbIf OdbcDbIf2
    ''' <summary>
    ''' Read by both Open and Close, so it must have the same value when each of them is called;
    ''' when it is True, Close disconnects but does not call Dispose.
    ''' </summary>
    Public gBack As Boolean = False         'バックアップは True
    ''' <summary>
    ''' Set to True once a connection is attached or opened, and set back to False by Close.
    ''' </summary>
    Private ConFlg As Boolean = False

    ''' <summary>
    ''' Leaves db as Nothing, so Open must be called before any query or update method.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' A non-Nothing _db is shared rather than opened here. When it is Nothing, Open runs inside
    ''' the constructor while gBack still holds its initial False, so that path always creates an
    ''' OdbcDbIf.
    ''' </summary>
    Public Sub New(_db As OdbcDbIf)
        If Not (_db Is Nothing) Then
            db = _db
            ConFlg = True
        Else
            Me.Open()
        End If
    End Sub
    ''' <summary>
    ''' Picks the connection class from gBack and connects. Any failure is rethrown with an "Open "
    ''' prefix, so the method returns True or throws and never returns False.
    ''' </summary>
    Public Function Open() As Boolean
        If gBack = True Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf  '通常DB使用
        End If
        Dim bRet As Boolean = False
        Try
            db.Connect()
            ConFlg = True
            bRet = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Same as Open() except that pDsn is passed to Connect.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean
        If gBack = True Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf  '通常DB使用
        End If
        Dim bRet As Boolean = False
        Try
            db.Connect(pDsn)
            ConFlg = True
            bRet = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Disconnects and disposes only the normal connection. When db was never set, the call on
    ''' Nothing fails and is rethrown as a "Close " exception.
    ''' </summary>
    Public Function Close() As Boolean
        Dim bRet As Boolean = False
        Try
            db.Disconnect()
            If gBack = False Then
                db.Dispose()
            End If
            ConFlg = False
            bRet = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try
        Return bRet
    End Function


    ''' <summary>
    ''' Recalculates M015 and M031 to M035 for each selected 繰入金額 row from the entered M011 to
    ''' M014 and M021 to M024 of the same row. It returns True unless an exception is raised, and
    ''' an empty selection also returns True.
    ''' </summary>
    Public Function 未繰入金額更(ByVal gikbn1 As Integer) As Boolean
        ' Declared as Nothing so that Finally can reach it. Each UPDATE in the loop is sent
        ' through db while this reader is still open.
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.M011 as tb1_M011"
        strSQL &= ",tb1.M012 as tb1_M012"
        strSQL &= ",tb1.M013 as tb1_M013"
        strSQL &= ",tb1.M014 as tb1_M014"
        strSQL &= ",tb1.M021 as tb1_M021"
        strSQL &= ",tb1.M022 as tb1_M022"
        strSQL &= ",tb1.M023 as tb1_M023"
        strSQL &= ",tb1.M024 as tb1_M024"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 繰入金額 as tb1"
        ' When gikbn1 is 0, only the row for gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is selected. When it is 1, every row in
        ' the same 都道府県番号 whose 保険者マスタ entry has SEL = 1 is selected.
        strSQL &= " where tb1.年度 = '" & gﾈﾝﾄﾞ & "'" _
                    & " and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & " and ((" & gikbn1.ToString() & " = 0 and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
                    & " or (" & gikbn1.ToString() & " = 1 and (select SEL from 保険者マスタ where TCD = tb1.都道府県番号 and HCD = tb1.保険者番号) = 1)) "
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                Dim strSQL_Irai As String
                While myReader.Read()
                    ' 年度, 都道府県番号 and 保険者番号 of the current row key the 算定省令 lookup, so with gikbn1
                    ' = 1 each insurer gets its own 省令8条.
                    Dim wNENDO As Date = CDate(myReader("tb1_年度"))
                    Dim wTCD As Decimal = CDec(myReader("tb1_都道府県番号"))
                    Dim wHCD As Decimal = CDec(myReader("tb1_保険者番号"))
                    ' A NULL input counts as 0. For example, a row holding only M011 = 100 gives
                    ' M015 = 100 and M031 = 100.
                    Dim zM011 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M011")), 0, myReader("tb1_M011")))
                    Dim zM012 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M012")), 0, myReader("tb1_M012")))
                    Dim zM013 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M013")), 0, myReader("tb1_M013")))
                    Dim zM014 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M014")), 0, myReader("tb1_M014")))
                    Dim zM021 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M021")), 0, myReader("tb1_M021")))
                    Dim zM022 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M022")), 0, myReader("tb1_M022")))
                    Dim zM023 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M023")), 0, myReader("tb1_M023")))
                    Dim zM024 As Decimal = CDec(IIf(IsDBNull(myReader("tb1_M024")), 0, myReader("tb1_M024")))
                    Dim zM015 As Decimal
                    Dim zM031 As Decimal
                    Dim zM032 As Decimal
                    Dim zM033 As Decimal
                    Dim zM034 As Decimal
                    Dim zM035 As Decimal
                    ' Example: M011 to M014 = 100, 200, 300, 400 gives M015 = 1000. With M021 to
                    ' M024 = 10, 20, 30, 40, M031 to M034 become 90, 180, 270 and 360, and M035 is
                    ' cm.Round of 900 / 2 = 450.
                    zM015 = zM011 + zM012 + zM013 + zM014       'M015 = M011 + M012 + M013 + M014
                    ' Each of M031 to M034 is the total minus the statutory part of the same column.
                    zM031 = zM011 - zM021                        'M031 = M011 - M021
                    zM032 = zM012 - zM022                        'M032 = M012 - M022
                    zM033 = zM013 - zM023                        'M033 = M013 - M023
                    zM034 = zM014 - zM024                        'M034 = M014 - M024
                    ' M035 (繰入対象額) is half of the sum of M031 to M034, rounded by cm.Round.
                    zM035 = cm.Round(((zM031 + zM032 + zM033 + zM034) / 2), 0, 1)
                    strSQL = "UPDATE 繰入金額 SET "
                    ' The Decimal values are written unquoted in their current-culture text form.
                    strSQL &= " M015 = " & zM015
                    strSQL &= ",M031 = " & zM031
                    strSQL &= ",M032 = " & zM032
                    strSQL &= ",M033 = " & zM033
                    strSQL &= ",M034 = " & zM034
                    strSQL &= ",M035 = " & zM035
                    ' 省令8条 is reset from the 未就 column of 算定省令 on every run.
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "未就", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    ' Keying on PKSEQ updates only the row just read, even when several rows share
                    ' the same 年度, 都道府県番号 and 保険者番号.
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            bRet = True
        Catch ex As Exception
            ' The method name is added in front of the message, and the original exception is kept
            ' as the inner exception.
            Throw New Exception("未繰入金額更 " & ex.Message, ex)
        Finally
            myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Copies M011 to M021 back into 様式2M, takes M031 and M032 from 繰入金額, and refreshes 省令8条.
    ''' </summary>
    Public Function 未02更(ByVal gikbn1 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.M011 as tb1_M011"
        strSQL &= ",tb1.M012 as tb1_M012"
        strSQL &= ",tb1.M013 as tb1_M013"
        strSQL &= ",tb1.M017 as tb1_M017"
        strSQL &= ",tb1.M018 as tb1_M018"
        strSQL &= ",tb1.M019 as tb1_M019"
        strSQL &= ",tb1.M020 as tb1_M020"
        strSQL &= ",tb1.M021 as tb1_M021"
        strSQL &= ",tb1.M031 as tb1_M031"
        strSQL &= ",tb1.M032 as tb1_M032"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 様式2M as tb1"
        ' Same selection as 未繰入金額更. With gikbn1 = 1, an insurer that has no 保険者マスタ entry gives a
        ' NULL subquery result, which never equals 1, so that row is skipped. A gikbn1 other than
        ' 0 or 1 matches no row, yet the method still returns True.
        strSQL &= " where tb1.年度 = '" & gﾈﾝﾄﾞ & "'" _
                    & " and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & " and ((" & gikbn1.ToString() & " = 0 and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
                    & " or (" & gikbn1.ToString() & " = 1 and (select SEL from 保険者マスタ where TCD = tb1.都道府県番号 and HCD = tb1.保険者番号) = 1)) "
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                Dim strSQL_Irai As String
                While myReader.Read()
                    Dim wNENDO As Date = CDate(myReader("tb1_年度"))
                    Dim wTCD As Decimal = CDec(myReader("tb1_都道府県番号"))
                    Dim wHCD As Decimal = CDec(myReader("tb1_保険者番号"))
                    Dim zS011 As String
                    Dim zS012 As String
                    Dim zS017 As String
                    Dim zS018 As String
                    Dim zS019 As String
                    Dim zS020 As String
                    Dim zS021 As String
                    ' A NULL source value becomes an empty string, so after the update these
                    ' columns hold '' instead of NULL. M013 is selected but never written back.
                    zS011 = IIf(IsDBNull(myReader("tb1_M011")), "", myReader("tb1_M011"))
                    zS012 = IIf(IsDBNull(myReader("tb1_M012")), "", myReader("tb1_M012"))
                    zS017 = IIf(IsDBNull(myReader("tb1_M017")), "", myReader("tb1_M017"))
                    zS018 = IIf(IsDBNull(myReader("tb1_M018")), "", myReader("tb1_M018"))
                    zS019 = IIf(IsDBNull(myReader("tb1_M019")), "", myReader("tb1_M019"))
                    zS020 = IIf(IsDBNull(myReader("tb1_M020")), "", myReader("tb1_M020"))
                    zS021 = IIf(IsDBNull(myReader("tb1_M021")), "", myReader("tb1_M021"))
                    strSQL = "UPDATE 様式2M SET "
                    ' Quotes are doubled before quoting, so a value ab'c is sent as 'ab''c'.
                    strSQL &= " M011 = '" & Replace(zS011, "'", "''") & "'"
                    strSQL &= ",M012 = '" & Replace(zS012, "'", "''") & "'"
                    strSQL &= ",M017 = '" & Replace(zS017, "'", "''") & "'"
                    strSQL &= ",M018 = '" & Replace(zS018, "'", "''") & "'"
                    strSQL &= ",M019 = '" & Replace(zS019, "'", "''") & "'"
                    strSQL &= ",M020 = '" & Replace(zS020, "'", "''") & "'"
                    strSQL &= ",M021 = '" & Replace(zS021, "'", "''") & "'"
                    ' M031 takes M035 and M032 takes M031 + M032 + M033 + M034 from 繰入金額 for the same 年度, 都道府県番号 and
                    ' 保険者番号. Run 未繰入金額更 first, or the values copied here are the earlier ones.
                    ' When 繰入金額 has no matching row, Refer2 returns 0.
                    strSQL &= ",M031 =  " & Refer2("繰入金額", "M035", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD)
                    strSQL &= ",M032 =  " & Refer2("繰入金額", "M031 + M032 + M033 + M034", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD)
                    ' 未就 is a plain column name, so Refer checks its type in the schema. When 算定省令
                    ' has no matching row, 省令8条 becomes '0' for a numeric column and '' otherwise.
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "未就", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            bRet = True
        Catch ex As Exception
            Throw New Exception("未02更 " & ex.Message, ex)
        Finally
            myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Copies M011 to M021 back into 様式7M, takes M034 and M035 from 繰入金額, and recomputes M037.
    ''' </summary>
    Public Function 未07更(ByVal gikbn1 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.M011 as tb1_M011"
        strSQL &= ",tb1.M012 as tb1_M012"
        strSQL &= ",tb1.M013 as tb1_M013"
        strSQL &= ",tb1.M017 as tb1_M017"
        strSQL &= ",tb1.M018 as tb1_M018"
        strSQL &= ",tb1.M019 as tb1_M019"
        strSQL &= ",tb1.M020 as tb1_M020"
        strSQL &= ",tb1.M021 as tb1_M021"
        strSQL &= ",tb1.M031 as tb1_M031"
        strSQL &= ",tb1.M034 as tb1_M034"
        strSQL &= ",tb1.M035 as tb1_M035"
        strSQL &= ",tb1.M036 as tb1_M036"
        strSQL &= ",tb1.M037 as tb1_M037"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 様式7M as tb1"
        strSQL &= " where tb1.年度 = '" & gﾈﾝﾄﾞ & "'" _
                    & " and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() _
                    & " and ((" & gikbn1.ToString() & " = 0 and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" _
                    & " or (" & gikbn1.ToString() & " = 1 and (select SEL from 保険者マスタ where TCD = tb1.都道府県番号 and HCD = tb1.保険者番号) = 1)) "
        strSQL &= ";"
        Try
            ' Same selection rule as 未02更, applied to 様式7M.
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                Dim strSQL_Irai As String
                While myReader.Read()
                    Dim wNENDO As Date = CDate(myReader("tb1_年度"))
                    Dim wTCD As Decimal = CDec(myReader("tb1_都道府県番号"))
                    Dim wHCD As Decimal = CDec(myReader("tb1_保険者番号"))
                    ' Decimals, unlike the string columns below, so they go into the UPDATE
                    ' unquoted.
                    Dim zS034 As Decimal
                    Dim zS035 As Decimal
                    Dim zS036 As Decimal
                    ' Here M034 takes M031 + M032 + M033 + M034 and M035 takes M035 of 繰入金額, the opposite pairing to M031 and
                    ' M032 in 未02更. Both values depend on 未繰入金額更 having run first, and both are 0
                    ' when there is no matching row.
                    zS034 = Refer2("繰入金額", "M031 + M032 + M033 + M034", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD) '年度、都道府県番号、保険者番号をキーとして、繰入金額テーブルを参照し、M031～M034の合計で更新 
                    zS035 = Refer2("繰入金額", "M035", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD) '年度、都道府県番号、保険者番号をキーとして、繰入金額テーブルを参照し、M035の値を更新 
                    ' M036 is used as stored in 様式7M and is not recalculated. A NULL here cannot
                    ' be converted, so the whole call fails.
                    zS036 = myReader("tb1_M036") '繰入対象額小計  
                    Dim zS011 As String
                    Dim zS012 As String
                    Dim zS017 As String
                    Dim zS018 As String
                    Dim zS019 As String
                    Dim zS020 As String
                    Dim zS021 As String
                    ' Same NULL-to-empty-string conversion and quote doubling as in 未02更.
                    zS011 = IIf(IsDBNull(myReader("tb1_M011")), "", myReader("tb1_M011"))
                    zS012 = IIf(IsDBNull(myReader("tb1_M012")), "", myReader("tb1_M012"))
                    zS017 = IIf(IsDBNull(myReader("tb1_M017")), "", myReader("tb1_M017"))
                    zS018 = IIf(IsDBNull(myReader("tb1_M018")), "", myReader("tb1_M018"))
                    zS019 = IIf(IsDBNull(myReader("tb1_M019")), "", myReader("tb1_M019"))
                    zS020 = IIf(IsDBNull(myReader("tb1_M020")), "", myReader("tb1_M020"))
                    zS021 = IIf(IsDBNull(myReader("tb1_M021")), "", myReader("tb1_M021"))
                    strSQL = "UPDATE 様式7M SET "
                    strSQL &= " M011 = '" & Replace(zS011, "'", "''") & "'"
                    strSQL &= ",M012 = '" & Replace(zS012, "'", "''") & "'"
                    strSQL &= ",M017 = '" & Replace(zS017, "'", "''") & "'"
                    strSQL &= ",M018 = '" & Replace(zS018, "'", "''") & "'"
                    strSQL &= ",M019 = '" & Replace(zS019, "'", "''") & "'"
                    strSQL &= ",M020 = '" & Replace(zS020, "'", "''") & "'"
                    strSQL &= ",M021 = '" & Replace(zS021, "'", "''") & "'"
                    strSQL &= ",M034 =  " & zS034
                    strSQL &= ",M035 =  " & zS035
                    ' M037 is the difference between the copied M035 and the stored M036. Example:
                    ' M035 = 18 and M036 = 11 give M037 = 7.
                    strSQL &= ",M037 =  " & (zS035 - zS036)
                    ' Same 算定省令 lookup as in the other two updates, keyed by the current row.
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "未就", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            bRet = True
        Catch ex As Exception
            Throw New Exception("未07更 " & ex.Message, ex)
        Finally
            myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns one value as text. An item containing +, -, * or / is treated as an expression: it
    ''' is aliased as item and counted as numeric, so "M031 + M032" runs as "SELECT M031 + M032 as
    ''' item FROM ...". A plain column name has its type looked up in the table schema instead.
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As String
        Dim bRet As String = ""
        Dim bSum As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dtSchema As New DataTable
        Dim dataTypeName As String
        Dim bString As Boolean = False
        ' Any of these characters triggers the expression path, including a hyphen inside a column
        ' name. In this method, bString = True means the result is numeric.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            bSum = True
            bString = True
            pItem = pItem & " as item"
        End If
        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL &= ";"
        Try
            If bSum = False Then
                ' The table name is lowercased for GetSchema, and each COLUMN_NAME is compared
                ' exactly with the lowercased item. When no schema row matches, bString stays
                ' False and the value is handled as text.
                dtSchema = db.GetSchema(pTable.ToLower())
                For ix = 0 To dtSchema.Rows.Count - 1
                    If dtSchema.Rows(ix)("COLUMN_NAME").ToString() = pItem.ToLower Then
                        dataTypeName = dtSchema.Rows(ix)("TYPE_NAME")
                        ' The test comes down to the substrings char, date and time, because
                        ' varchar contains char and timestamp contains time. Example: datetime
                        ' counts as text, while integer or numeric counts as a number.
                        If (dataTypeName.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                                Or dataTypeName.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                                Or dataTypeName.IndexOf("date", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                                Or dataTypeName.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                                Or dataTypeName.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0) Then
                            bString = False
                        Else
                            bString = True
                        End If
                        Exit For
                    End If
                Next
            End If
            myReader = db.ExecuteSql2(strSQL)
            ' Only the first row is read, and any further rows are ignored.
            If myReader.HasRows Then
                myReader.Read()
                If bSum Then
                    bRet = GetValue(myReader, "item", bString)
                Else
                    bRet = GetValue(myReader, pItem, bString)
                End If
            Else
                ' With no rows, a numeric item gives "0" and a text item gives "".
                If bString Then
                    bRet = "0"
                Else
                    bRet = ""
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Always returns a Decimal and never checks the schema. No rows gives 0, and a NULL in the
    ''' first row cannot be converted, so the call ends in a "Refer2" exception.
    ''' </summary>
    Public Function Refer2(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Dim bRet As Decimal
        bRet = 0
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dtSchema As New DataTable
        ' The alias only renames the column, because the value is read by position with
        ' myReader(0).
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem & " as item"
        End If
        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                ' Only the first column of the first row is used, so the caller's WHERE is
                ' expected to pick a single row.
                bRet = CDec(myReader(0))
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Reads the column by name, so strName has to be a column of the result set, either the column
    ''' itself or the alias item. Non-NULL values are converted with ToString under the current
    ''' culture. NULL becomes "0" when pNum is True and "" otherwise.
    ''' </summary>
    Public Function GetValue(ByVal myReader As Odbc.OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        Dim bRet As String = ""
        Dim nIndex As Integer = 0
        nIndex = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(nIndex) <> True Then
            bRet = myReader.GetValue(nIndex).ToString
        Else
            If pNum = True Then
                bRet = "0"
            Else
                bRet = ""
            End If
        End If
        Return bRet
    End Function

End Class
