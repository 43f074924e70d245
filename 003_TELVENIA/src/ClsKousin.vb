''' <summary>
''' Recalculates derived columns in the tables 繰入金額S, 様式2S and 様式7S and writes them back row by row,
''' and offers small lookup helpers (Refer, Refer2, Refer3, Exist, GetWareki, GetSeireki) over the
''' same ODBC connection. The connection lives in db: it is either passed to the constructor or
''' created by Open, and gBack picks OdbcDbIf2 or OdbcDbIf and also decides whether Close disposes
''' it. Callers must set gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and, for single-insurer runs, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ before
''' calling an update method, because each one builds its WHERE clause from them. 産繰入金額更 should run
''' before 産02更 and 産07更, since those two copy the S041 and S051 values it stores in 繰入金額S through
''' Refer2. Every failure is rethrown with the method name put in front of the message.
''' </summary>
Public Class ClsKousin
    ''' <summary>
    ''' Prefecture number placed unquoted in the WHERE clause of every update method.
    ''' </summary>
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Insurer number; it only narrows the rows when an update method is called with gikbn1 = 0.
    ''' </summary>
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Public gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Year key; concatenation turns it into text with Visual Basic's Date-to-String conversion,
    ''' and that text is quoted into the WHERE clause.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    Private gchkkey As String
    ''' <summary>
    ''' Supplies the Round routine that 産繰入金額更 uses for its 12/7 scaling and halving.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Declared without a type so it can hold either OdbcDbIf or OdbcDbIf2; every call on it is
    ''' late bound and resolved at run time.
    ''' </summary>
    Dim db '省かないこと！！ OdbcDbIf OdbcDbIf2
    ''' <summary>
    ''' Open reads this flag, so set it before Open; Close also reads it and skips Dispose when it
    ''' is True.
    ''' </summary>
    Public gBack As Boolean = False         'バックアップは True
    ''' <summary>
    ''' Becomes True once db is connected or injected, and False after Close.
    ''' </summary>
    Private ConFlg As Boolean = False

    ''' <summary>
    ''' Leaves db as Nothing, so Open must be called before any query method.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' An injected connection is shared, not opened here. With Nothing, Open runs while gBack still
    ''' has its initial False value, so the default path always creates an OdbcDbIf.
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
    ''' Creates a fresh interface object on each call and puts it in place of the current db. A
    ''' connect failure is rethrown, so in practice the method returns True or throws and never
    ''' returns False.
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
    ''' Same as the overload above, but connects to the data source name given in pDsn.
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
    ''' Disconnects on every path but disposes only the normal interface; the backup object from
    ''' gBack = True stays undisposed. Errors are rethrown with "Close " put in front.
    ''' </summary>
    Public Function Close() As Boolean
        Dim bRet As Boolean = False
        Try
            ' If Open was never called, db is Nothing and this late-bound call fails, which is
            ' reported as a Close error.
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
    ''' gikbn1 = 0 selects the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 selects every insurer of the
    ''' prefecture whose 保険者マスタ.SEL is 1. Any other value satisfies neither branch, so no row is
    ''' read and the method still returns True.
    ''' </summary>
    Public Function 産繰入金額更(ByVal gikbn1 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.S011 as tb1_S011"
        strSQL &= ",tb1.S012 as tb1_S012"
        strSQL &= ",tb1.S014 as tb1_S014"
        strSQL &= ",tb1.S015 as tb1_S015"
        strSQL &= ",tb1.S017 as tb1_S017"
        strSQL &= ",tb1.S018 as tb1_S018"
        strSQL &= ",tb1.S021 as tb1_S021"
        strSQL &= ",tb1.S022 as tb1_S022"
        strSQL &= ",tb1.S024 as tb1_S024"
        strSQL &= ",tb1.S025 as tb1_S025"
        strSQL &= ",tb1.S027 as tb1_S027"
        strSQL &= ",tb1.S028 as tb1_S028"
        strSQL &= ",tb1.S031 as tb1_S031"
        strSQL &= ",tb1.S032 as tb1_S032"
        strSQL &= ",tb1.S033 as tb1_S033"
        strSQL &= ",tb1.S034 as tb1_S034"
        strSQL &= ",tb1.S035 as tb1_S035"
        strSQL &= ",tb1.S036 as tb1_S036"
        strSQL &= ",tb1.S037 as tb1_S037"
        strSQL &= ",tb1.S038 as tb1_S038"
        strSQL &= ",tb1.S039 as tb1_S039"
        strSQL &= ",tb1.S041 as tb1_S041"
        strSQL &= ",tb1.S051 as tb1_S051"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 繰入金額S as tb1"
        ' gikbn1 is embedded as a literal, so the database itself picks the branch. An insurer
        ' with no 保険者マスタ row gives NULL from the subquery, which never equals 1, so it is
        ' excluded.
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
                    Dim zS031 As Decimal
                    Dim zS032 As Decimal
                    Dim zS033 As Decimal
                    Dim zS034 As Decimal
                    Dim zS035 As Decimal
                    Dim zS036 As Decimal
                    Dim zS037 As Decimal
                    Dim zS038 As Decimal
                    Dim zS039 As Decimal
                    Dim zS041 As Decimal
                    Dim zS051 As Decimal
                    ' Each pair is subtracted as late-bound objects first and only then converted
                    ' to Decimal.
                    zS031 = CDec(myReader("tb1_S011") - myReader("tb1_S021")) '産前-法定_被保険者数 S031 = S011 - S021 
                    zS032 = CDec(myReader("tb1_S012") - myReader("tb1_S022")) '産前-法定_月数     S032 = S012 - S022 
                    ' Month difference scaled by 12/7 before cm.Round with arguments 0 and 2; for
                    ' example, S032 = 10 gives 17.142857… before rounding.
                    zS033 = cm.Round((zS032 * 12 / 7), 0, 2)
                    zS034 = CDec(myReader("tb1_S014") - myReader("tb1_S024")) '産後-法定_被保険者数 S034 = S014 - S024 
                    zS035 = CDec(myReader("tb1_S015") - myReader("tb1_S025")) '産後-法定_月数     S035 = S015 - S025 
                    zS036 = cm.Round((zS035 * 12 / 7), 0, 2)
                    zS037 = CDec(myReader("tb1_S017") - myReader("tb1_S027")) '産子科-法定_被保険者数 S037 = S017 - S027 
                    zS038 = CDec(myReader("tb1_S018") - myReader("tb1_S028")) '産子科-法定_月数     S038 = S018 - S028 
                    zS039 = cm.Round((zS038 * 12 / 7), 0, 2)
                    ' Sums the three values that were already rounded, not the raw quotients, so
                    ' rounding happens once per part.
                    zS041 = (zS033 + zS036 + zS039) '産科-法定_算定対象者数_産前_月数（小数点第2位以下のみ） S041 = S033 + S036 + S039 
                    ' Halves the sum and rounds with mode 1; for example, S041 = 35 gives 17.5
                    ' going into cm.Round.
                    zS051 = cm.Round((zS041 / 2), 0, 1) '整数部第1位から
                    ' strSQL is reused for the UPDATE; the SELECT text is no longer needed once
                    ' the reader is open.
                    strSQL = "UPDATE 繰入金額S SET "
                    ' Decimal values go in unquoted, formatted by Visual Basic's string
                    ' conversion.
                    strSQL &= " S031 = " & zS031 '産前-法定_被保険者数 S031 = S011 - S021 
                    strSQL &= ",S032 = " & zS032 '産前-法定_月数     S032 = S012 - S022 
                    strSQL &= ",S033 = " & zS033 '産前-法定_算定対象者数_月数（小数点第２位以下のみ）
                    strSQL &= ",S034 = " & zS034 '産後-法定_被保険者数 S034 = S014 - S024 
                    strSQL &= ",S035 = " & zS035 '産後-法定_月数     S035 = S015 - S025 
                    strSQL &= ",S036 = " & zS036 '産後-法定_算定対象者数_月数（小数点第２位以下のみ）
                    strSQL &= ",S037 = " & zS037 '産子科-法定_被保険者数 S037 = S017 - S027 
                    strSQL &= ",S038 = " & zS038 '産子科-法定_月数     S038 = S018 - S028 
                    strSQL &= ",S039 = " & zS039 '産子科-法定_算定対象者数_月数（小数点第２位以下のみ）
                    strSQL &= ",S041 = " & zS041 '産科-法定_算定対象者数_産前_月数（小数点第2位以下のみ） S041 = S033 + S036 + S039 
                    strSQL &= ",S051 = " & zS051 '産科-法定_算定対象者数_産前_人数（端数処理後）
                    ' Copies 算定省令.産前 for the same year, prefecture and insurer, with quotes
                    ' doubled. When no row matches, Refer returns "0" or "" depending on the
                    ' column type it detects.
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "産前", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    ' PKSEQ from the row being read targets exactly that row, so one UPDATE runs
                    ' per selected row.
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            ' Reached when no row matched too, so True only means no exception was raised.
            bRet = True
        Catch ex As Exception
            Throw New Exception("産繰入金額更 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Uses the same row selection as 産繰入金額更 on 様式2S. It rewrites S011–S021 with their current text
    ''' and fills S031 from 繰入金額S.S051 and S032 from 繰入金額S.S041. Those values are read at this
    ''' moment, so results depend on 産繰入金額更 having run first.
    ''' </summary>
    Public Function 産02更(ByVal gikbn1 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.S011 as tb1_S011"
        strSQL &= ",tb1.S012 as tb1_S012"
        strSQL &= ",tb1.S013 as tb1_S013"
        strSQL &= ",tb1.S017 as tb1_S017"
        strSQL &= ",tb1.S018 as tb1_S018"
        strSQL &= ",tb1.S019 as tb1_S019"
        strSQL &= ",tb1.S020 as tb1_S020"
        strSQL &= ",tb1.S021 as tb1_S021"
        strSQL &= ",tb1.S031 as tb1_S031"
        strSQL &= ",tb1.S032 as tb1_S032"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 様式2S as tb1"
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
                    ' A NULL column becomes "", so after the update these columns hold empty
                    ' strings instead of NULL.
                    zS011 = IIf(IsDBNull(myReader("tb1_S011")), "", myReader("tb1_S011"))
                    zS012 = IIf(IsDBNull(myReader("tb1_S012")), "", myReader("tb1_S012"))
                    zS017 = IIf(IsDBNull(myReader("tb1_S017")), "", myReader("tb1_S017"))
                    zS018 = IIf(IsDBNull(myReader("tb1_S018")), "", myReader("tb1_S018"))
                    zS019 = IIf(IsDBNull(myReader("tb1_S019")), "", myReader("tb1_S019"))
                    zS020 = IIf(IsDBNull(myReader("tb1_S020")), "", myReader("tb1_S020"))
                    zS021 = IIf(IsDBNull(myReader("tb1_S021")), "", myReader("tb1_S021"))
                    strSQL = "UPDATE 様式2S SET "
                    strSQL &= " S011 = '" & Replace(zS011, "'", "''") & "'"
                    strSQL &= ",S012 = '" & Replace(zS012, "'", "''") & "'"
                    strSQL &= ",S017 = '" & Replace(zS017, "'", "''") & "'"
                    strSQL &= ",S018 = '" & Replace(zS018, "'", "''") & "'"
                    strSQL &= ",S019 = '" & Replace(zS019, "'", "''") & "'"
                    strSQL &= ",S020 = '" & Replace(zS020, "'", "''") & "'"
                    strSQL &= ",S021 = '" & Replace(zS021, "'", "''") & "'"
                    ' Refer2 returns 0 when 繰入金額S has no matching row, so S031 is then set to 0; a
                    ' NULL S051 makes CDec throw inside Refer2.
                    strSQL &= ",S031 =  " & Refer2("繰入金額S", "S051", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD)
                    strSQL &= ",S032 =  " & Refer2("繰入金額S", "S041", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD)
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "産前", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            bRet = True
        Catch ex As Exception
            Throw New Exception("産02更 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Same row selection on 様式7S. Note the mapping is the reverse of 産02更: here S034 comes from
    ''' S041 and S035 from S051, and S037 is derived as S035 minus S036.
    ''' </summary>
    Public Function 産07更(ByVal gikbn1 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim bRet As Boolean = False
        Dim strSQL As String = "select "
        strSQL &= " tb1.PKSEQ as tb1_PKSEQ"
        strSQL &= ",tb1.年度 as tb1_年度"
        strSQL &= ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 as tb1_保険者番号"
        strSQL &= ",tb1.S011 as tb1_S011"
        strSQL &= ",tb1.S012 as tb1_S012"
        strSQL &= ",tb1.S013 as tb1_S013"
        strSQL &= ",tb1.S017 as tb1_S017"
        strSQL &= ",tb1.S018 as tb1_S018"
        strSQL &= ",tb1.S019 as tb1_S019"
        strSQL &= ",tb1.S020 as tb1_S020"
        strSQL &= ",tb1.S021 as tb1_S021"
        strSQL &= ",tb1.S031 as tb1_S031"
        strSQL &= ",tb1.S034 as tb1_S034"
        strSQL &= ",tb1.S035 as tb1_S035"
        strSQL &= ",tb1.S036 as tb1_S036"
        strSQL &= ",tb1.S037 as tb1_S037"
        strSQL &= ",tb1.省令8条 as tb1_省令8条"
        strSQL &= " from 様式7S as tb1"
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
                    Dim zS034 As Decimal
                    Dim zS035 As Decimal
                    Dim zS036 As Decimal
                    zS034 = Refer2("繰入金額S", "S041", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD) '年度、都道府県番号、保険者番号をキーとして、繰入金額Sテーブルを参照し、S041の値を更新 
                    zS035 = Refer2("繰入金額S", "S051", "年度 = '" & wNENDO & "' And 都道府県番号 = " & wTCD & " And 保険者番号 = " & wHCD) '年度、都道府県番号、保険者番号をキーとして、繰入金額Sテーブルを参照し、S051の値を更新 
                    ' Implicit conversion of the stored S036; a NULL here throws, and the whole
                    ' method fails with the 産07更 prefix.
                    zS036 = myReader("tb1_S036") '繰入対象額小計  
                    Dim zS011 As String
                    Dim zS012 As String
                    Dim zS017 As String
                    Dim zS018 As String
                    Dim zS019 As String
                    Dim zS020 As String
                    Dim zS021 As String
                    zS011 = IIf(IsDBNull(myReader("tb1_S011")), "", myReader("tb1_S011"))
                    zS012 = IIf(IsDBNull(myReader("tb1_S012")), "", myReader("tb1_S012"))
                    zS017 = IIf(IsDBNull(myReader("tb1_S017")), "", myReader("tb1_S017"))
                    zS018 = IIf(IsDBNull(myReader("tb1_S018")), "", myReader("tb1_S018"))
                    zS019 = IIf(IsDBNull(myReader("tb1_S019")), "", myReader("tb1_S019"))
                    zS020 = IIf(IsDBNull(myReader("tb1_S020")), "", myReader("tb1_S020"))
                    zS021 = IIf(IsDBNull(myReader("tb1_S021")), "", myReader("tb1_S021"))
                    strSQL = "UPDATE 様式7S SET "
                    strSQL &= " S011 = '" & Replace(zS011, "'", "''") & "'"
                    strSQL &= ",S012 = '" & Replace(zS012, "'", "''") & "'"
                    strSQL &= ",S017 = '" & Replace(zS017, "'", "''") & "'"
                    strSQL &= ",S018 = '" & Replace(zS018, "'", "''") & "'"
                    strSQL &= ",S019 = '" & Replace(zS019, "'", "''") & "'"
                    strSQL &= ",S020 = '" & Replace(zS020, "'", "''") & "'"
                    strSQL &= ",S021 = '" & Replace(zS021, "'", "''") & "'"
                    strSQL &= ",S034 =  " & zS034
                    strSQL &= ",S035 =  " & zS035
                    ' For example, S051 = 18 and S036 = 5 store S037 = 13.
                    strSQL &= ",S037 =  " & (zS035 - zS036)
                    strSQL &= ", 省令8条 = '" & Replace(Refer("算定省令", "産前", "NENDO = '" & wNENDO & "' And TCD = " & wTCD & " And HCD = " & wHCD), "'", "''") & "'"
                    strSQL_Irai = strSQL & " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(strSQL_Irai)
                End While
            End If
            bRet = True
        Catch ex As Exception
            Throw New Exception("産07更 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Returns the first row's value of one column or expression as text. An item containing + - *
    ''' or / is aliased as item and treated as numeric. A plain column name has its type looked up
    ''' in db's schema to decide what an empty result looks like.
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As String
        Dim bRet As String = ""
        Dim bSum As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dtSchema As New DataTable
        Dim dataTypeName As String
        Dim bString As Boolean = False
        ' In this method bString = True marks a numeric result, so NULL or no row yields "0"
        ' rather than "".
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
                dtSchema = db.GetSchema(pTable.ToLower())
                For ix = 0 To dtSchema.Rows.Count - 1
                    ' The comparison is case sensitive against the lowercased pItem, so a match
                    ' needs COLUMN_NAME to be stored in lowercase. If nothing matches, bString
                    ' stays False and empty results come back as "".
                    If dtSchema.Rows(ix)("COLUMN_NAME").ToString() = pItem.ToLower Then
                        dataTypeName = dtSchema.Rows(ix)("TYPE_NAME")
                        ' The "char" test already covers varchar, and "time" covers timestamp.
                        ' Character, date and time types count as text; everything else counts as
                        ' numeric.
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
            If myReader.HasRows Then
                myReader.Read()
                If bSum Then
                    ' Only the first row is read; any further rows are ignored.
                    bRet = GetValue(myReader, "item", bString)
                Else
                    bRet = GetValue(myReader, pItem, bString)
                End If
            Else
                If bString Then
                    bRet = "0"
                Else
                    bRet = ""
                End If
            End If
            ' Disposed only on the success path; an exception skips this line.
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as Decimal, or 0 when no row matches. A NULL value
    ''' makes CDec throw, and the reader is disposed in Finally on every path.
    ''' </summary>
    Public Function Refer2(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Dim bRet As Decimal
        bRet = 0
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim dtSchema As New DataTable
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
                ' Reads by position 0, so the item alias added above has no effect on which value
                ' is returned.
                bRet = CDec(myReader(0))
            End If
        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Sums pItem over the matching rows on a separate connection of its own, ignoring db and
    ''' gBack. A NULL sum, as with no matching rows, returns 0.
    ''' </summary>
    Public Function Refer3(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Dim bRet As Decimal
        bRet = 0
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim db3 As New OdbcDbIf
        Dim strSQL As String = ""
        Dim dtSchema As New DataTable
        pItem = "sum(" & pItem & ") as item"
        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL &= ";"
        Try
            ' Connects with fixed arguments every time, so each call opens and closes its own
            ' connection.
            db3.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            myReader = db3.ExecuteSql2(strSQL, -1)
            If myReader.HasRows Then
                myReader.Read()
                If Not IsDBNull(myReader(0)) Then bRet = CDec(myReader(0))
            End If
        Catch ex As Exception
            Throw New Exception("Refer3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
            ' Runs on every path, including when Connect failed.
            db3.Disconnect()
            db3.Dispose()
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' pKbn = 1 returns True when at least one row has pItem equal to pData. Any other pKbn inverts
    ''' that: for example, pKbn = 0 with no matching row returns True. This overload quotes pData
    ''' and doubles its single quotes.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Dim bRet As Boolean = False
        Dim strSQL As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = '" & Replace(pData, "'", "''") & "'"
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                If pKbn = 1 Then '1:有
                    bRet = True
                Else '0:無
                    bRet = False
                End If
            Else
                If pKbn = 1 Then '1:有
                    bRet = False
                Else '0:無
                    bRet = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Numeric overload: pData goes into the SQL unquoted.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Dim bRet As Boolean = False
        Dim strSQL As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData & ""
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                If pKbn = 1 Then '1:有
                    bRet = True
                Else '0:無
                    bRet = False
                End If
            Else
                If pKbn = 1 Then '1:有
                    bRet = False
                Else '0:無
                    bRet = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Decimal overload: pData goes in unquoted, formatted by Visual Basic's string conversion.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Dim bRet As Boolean = False
        Dim strSQL As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData & ""
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL &= ";"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                If pKbn = 1 Then '1:有
                    bRet = True
                Else '0:無
                    bRet = False
                End If
            Else
                If pKbn = 1 Then '1:有
                    bRet = False
                Else '0:無
                    bRet = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Finds the GENGO row whose SDATE–EDATE range contains pDate and returns its GENGO value plus
    ''' the year count within that range. The range test compares text, so pDate must use the same
    ''' format as the stored dates. Returns "" when no row matches.
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String
        Dim bRet As String = ""
        Dim zGENGO As String
        Dim zSDATE As String
        Dim zWNENDO As String
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM GENGO Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                zGENGO = myReader("GENGO")
                zSDATE = myReader("SDATE")

                zSDATE = zSDATE.Substring(0, 4)
                ' Needs a four-digit year at the start of both strings; for example, pDate
                ' starting "2020" and SDATE starting "2019" give 2020 − 2019 + 1 = 2.
                zWNENDO = Int32.Parse(pDate.Substring(0, 4)) - Int32.Parse(zSDATE) + 1
                bRet = zGENGO & " " & zWNENDO.ToString
            End If
            myReader.Dispose()
            Exit Try
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally

        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Finds the GENGO2 row whose range contains pDate and adds its ADDNEN to the leading two
    ''' digits, keeping the rest of the string. Returns "" when no row matches.
    ''' </summary>
    Public Function GetSeireki(ByVal pDate As String) As String
        Dim bRet As String = ""
        Dim zADDNEN As String
        Dim zWNENDO As String
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT * FROM GENGO2 Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                myReader.Read()
                zADDNEN = myReader("ADDNEN")

                ' For example, pDate "050401" with ADDNEN 10 gives 15 and then "150401".
                zWNENDO = Int32.Parse(pDate.Substring(0, 2)) + Int32.Parse(zADDNEN)
                bRet = zWNENDO.ToString & pDate.Substring(2)
            End If
            myReader.Dispose()
            Exit Try
        Catch ex As Exception
            Throw New Exception("GetSeireki " & ex.Message, ex)
        Finally

        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Deletes the GNERR rows whose ERRCD equals the literal ''. Rows with a NULL ERRCD don't
    ''' satisfy "=" and are kept. Returns True or throws.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        Dim bRet As Boolean = False
        Dim strSQL As String = "  Delete From GNERR as tb1 "
        strSQL &= " where tb1.ERRCD = '' "
        Try
            db.ExecuteSql(strSQL)
            bRet = True
            Exit Try
        Catch ex As Exception
            Throw New Exception("ERRCD削 " & ex.Message, ex)
        Finally

        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Reads a named column from the current row as text. pNum picks what NULL becomes: "0" when
    ''' True, "" otherwise. GetOrdinal throws when the reader has no column with that name.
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
