Partial Public Class ClsCommon

    '========== inifile操作 ======================================================================================

    ''' <summary>
    ''' INIファイルからデータを取得する
    ''' </summary>
    ''' <param name="pFile">INIファイルパス</param>
    ''' <param name="pApp">セクション</param>
    ''' <param name="pKey">キー</param>
    ''' <returns>キーの値</returns>
    ''' <remarks></remarks>
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
                        ByVal lpKeyName As String, ByVal lpDefault As String, _
                        ByVal lpReturnedString As String, ByVal nSize As Integer, _
                        ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Reads one key from an INI file through the Win32 API. The API writes the value into the
    ''' 255-character buffer, followed by a null character, and returns the number of characters it
    ''' copied. A non-zero count means a value was found, and the text is cut at the first null. A
    ''' missing key, or a key whose value is empty, gives a count of 0, so the function returns "".
    ''' For example, a value ABC gives a count of 3, the buffer "ABC" plus a null and padding, and
    ''' the result "ABC".
    ''' </summary>
    Public Function Inifile_Read(ByVal pFile As String, ByVal pApp As String, ByVal pKey As String) As String

        ' The buffer's length is the nSize passed to the API, so a stored value longer than the
        ' buffer comes back cut to what fits.
        Dim sPath As String = Space(255)
        Inifile_Read = ""
        Dim sTemp As String = ""
        ' An empty default makes an absent key report a count of 0 rather than return some
        ' fallback text.
        Dim ret As Integer = GetPrivateProfileString(pApp, pKey, sTemp, sPath, sPath.Length, pFile)
        If ret Then
            Inifile_Read = sPath.Substring(0, sPath.IndexOf(vbNullChar))
        End If

    End Function

    ''' <summary>
    ''' INIファイルにデータを書き込む
    ''' </summary>
    ''' <param name="pFile">INIファイルパス</param>
    ''' <param name="pApp">セクション</param>
    ''' <param name="pKey">キー</param>
    ''' <param name="pParam">書き込む値</param>
    ''' <remarks></remarks>
    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, _
                          ByVal lpKeyName As String, _
                          ByVal lpString As String, _
                          ByVal lplFileName As String) As Integer
    ''' <summary>
    ''' Writes or replaces one key in the given section. The API's return value is stored but never
    ''' checked, so a failed write gives no error to the caller.
    ''' </summary>
    Public Sub Inifile_Write(ByVal pFile As String, ByVal pApp As String, ByVal pKey As String, ByVal pParam As String)

        Dim ret As Integer = WritePrivateProfileString(pApp, pKey, pParam, pFile)

    End Sub

    '========== データベース処理 ======================================================================================

    ''' <summary>
    ''' テーブルからデータを取得する（テキスト）
    ''' </summary>
    ''' <param name="pTable">テーブル名</param>
    ''' <param name="pItem">データ項目名（+-*/使用可）</param>
    ''' <param name="pCond">抽出条件</param>
    ''' <param name="pDsn">データソース登録名（省略時：kokuho）</param>
    ''' <returns>データ値（取得できない場合："")</returns>
    ''' <remarks></remarks>
    Public Function Refer(ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As String
        ' Returns the first row's value of a column or an arithmetic expression as text, and
        ' decides whether a NULL or missing value should read "0" or "". Refer2 and Refer3 follow
        ' the same SQL-building and connect/dispose pattern but return a Decimal.
        Refer = ""
        Dim mathflg As Boolean = False
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim dT As New DataTable
        Dim sType As String
        Dim numflg As Boolean = False

        ' Any of + - * / in pItem marks it as an expression. The expression is given the alias
        ' item so the reader can find it by name. It is also assumed numeric, so a NULL or absent
        ' result becomes "0".
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            mathflg = True
            numflg = True
            pItem = pItem & " as item"
        End If

        ' Table, item and condition are joined into the statement exactly as passed. pCond must
        ' therefore be a complete SQL condition without the word Where.
        cmdText = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            cmdText = cmdText & " Where " & pCond
        End If
        cmdText = cmdText & ";"
        Try
            ' With no data source name given, the default data source is used. In both cases the
            ' same fixed login is used.
            If pDsn = "" Then
                oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                oDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If

            ' For a plain column, the table schema is read to learn the column's type. If pItem
            ' does not match any lower-cased COLUMN_NAME, numflg stays False and an empty result
            ' reads "".
            If mathflg = False Then
                dT = oDB.GetSchema(pTable.ToLower) 'スキーマを取得する()
                For i As Integer = 0 To dT.Rows.Count - 1
                    If dT.Rows(i).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        sType = dT.Rows(i).Item("TYPE_NAME")
                        ' A substring test is enough because "char" also matches varchar and
                        ' "time" also matches timestamp. Text and date/time types give "", and
                        ' every other type, for example an integer or numeric type, gives "0".
                        If sType.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("date", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            numflg = False
                            Exit For
                        Else
                            numflg = True
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Only the first row is read. Any further rows matched by pCond are ignored.
            dR = oDB.ExecuteSql2(cmdText, -1)
            If dR.HasRows Then
                dR.Read()
                If mathflg Then
                    Refer = GetValue(dR, "item", numflg)
                Else
                    Refer = GetValue(dR, pItem, numflg)
                End If
            Else
                ' No matching row gives the same empty value as a NULL would: "0" for numeric
                ' items and "" for text.
                If numflg Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If
            ' Disconnect runs only on success. The Finally block disposes the reader and the
            ' connection object on every path.
            oDB.Disconnect()
        Catch ex As Exception
            ' The error is rethrown with the method name as a prefix and the original exception as
            ' its inner exception, so callers see where it came from.
            Throw New Exception("Refer " & ex.Message, ex)
        Finally
            If dR IsNot Nothing Then dR.Dispose()
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' テーブルからデータを取得する（数値）
    ''' </summary>
    ''' <param name="pTable">テーブル名</param>
    ''' <param name="pItem">データ項目名（+-*/使用可）</param>
    ''' <param name="pCond">抽出条件</param>
    ''' <param name="pDsn">データソース登録名（省略時：kokuho）</param>
    ''' <returns>データ値（取得できない場合：0）</returns>
    ''' <remarks></remarks>
    Public Function Refer2(ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As Decimal
        ' Returns the first column of the first row as a Decimal, or 0 when no row matches. A NULL
        ' in that column makes CDec throw, and the error comes back wrapped with the Refer2
        ' prefix. Refer3 is the variant that checks for NULL.
        Refer2 = 0
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim dT As New DataTable

        ' The alias is added only to keep the SQL valid for expressions. The value is read by
        ' ordinal 0, so the alias name is never used.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem & " as item"
        End If

        cmdText = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            cmdText = cmdText & " Where " & pCond
        End If
        cmdText = cmdText & ";"
        Try
            If pDsn = "" Then
                oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                oDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If

            dR = oDB.ExecuteSql2(cmdText, -1)
            If dR.HasRows Then
                dR.Read()
                ' CDec converts whatever numeric or numeric-text value the driver returns in
                ' column 0.
                Refer2 = CDec(dR(0))
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        Finally
            If dR IsNot Nothing Then dR.Dispose()
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' テーブル内を検索する
    ''' </summary>
    ''' <param name="pKbn">1:存在する場合、Trueを返す  0:存在しない場合、Trueを返す</param>
    ''' <param name="pData">データ</param>
    ''' <param name="pTable">テーブル名</param>
    ''' <param name="pItem">項目名</param>
    ''' <param name="pCond">条件</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        ' Checks whether a row exists whose pItem equals pData, optionally narrowed by pCond. With
        ' pKbn = 1 it returns True when such a row exists. With any other pKbn it returns True
        ' when none exists. For example, pKbn 0 with no matching row returns True.
        Exist = False
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim miOpRs As Odbc.OdbcDataReader
        ' This overload compares as text: pData is wrapped in single quotes, and each quote inside
        ' it is doubled so it stays part of the literal. pItem and pCond are inserted as given.
        cmdText = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = '" & Replace(pData, "'", "''") & "'" '同一キーリスト検索
        If pCond <> "" Then
            cmdText = cmdText & " AND " & pCond
        End If
        cmdText = cmdText & ";"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)

            miOpRs = oDB.ExecuteSql2(cmdText, -1)
            ' Only HasRows is checked. No row is read, so the selected column's value does not
            ' matter.
            If miOpRs.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally
            If miOpRs IsNot Nothing Then miOpRs.Dispose()
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The Long overload puts pData into the statement without quotes, as a numeric literal.
    ''' Otherwise it behaves like the text version.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim miOpRs As Odbc.OdbcDataReader
        cmdText = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData '同一キーリスト検索
        If pCond <> "" Then
            cmdText = cmdText & " AND " & pCond
        End If
        cmdText = cmdText & ";"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)

            miOpRs = oDB.ExecuteSql2(cmdText, -1)
            If miOpRs.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally
            If miOpRs IsNot Nothing Then miOpRs.Dispose()
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The Decimal overload also puts the value in unquoted, converted to text by string
    ''' concatenation. The result follows the same pKbn rule as the other overloads.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim miOpRs As Odbc.OdbcDataReader
        cmdText = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData '同一キーリスト検索
        If pCond <> "" Then
            cmdText = cmdText & " AND " & pCond
        End If
        cmdText = cmdText & ";"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)

            miOpRs = oDB.ExecuteSql2(cmdText, -1)
            If miOpRs.HasRows Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally
            If miOpRs IsNot Nothing Then miOpRs.Dispose()
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' 和暦を取得する
    ''' </summary>
    ''' <param name="pDate">資格確認日付</param>
    ''' <returns>和暦（取得できない場合:空白)</returns>
    ''' <remarks></remarks>
    Public Function GetWareki(ByVal pDate As String) As String
        ' Finds the GENGO row whose SDATE to EDATE range contains pDate and returns that row's
        ' GENGO text, a space, and the year counted within that era. Because the range test
        ' compares strings, pDate must have the same text layout as SDATE and EDATE. No matching
        ' row returns "".
        GetWareki = ""
        Dim sValue As String
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        cmdText = "SELECT * FROM GENGO Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            dR = oDB.ExecuteSql2(cmdText, -1)
            If dR.HasRows Then
                dR.Read()
                Dim sGengo As String = dR("GENGO")
                sValue = dR("SDATE")
                sValue = sValue.Substring(0, 4)
                ' The era year is pDate's first four characters minus SDATE's first four, plus 1.
                ' For example, a pDate starting 2021 in an era whose SDATE starts 2019 gives 2021
                ' - 2019 + 1 = 3. The integer is stored back into a string.
                sValue = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(sValue) + 1)

                GetWareki = sGengo & " " & sValue
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If dR IsNot Nothing Then dR.Dispose()
            oDB.Dispose()
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' CSV出力用に西暦で資格確認日付を取得する
    ''' </summary>
    ''' <param name="pDate">資格確認日付</param>
    ''' <returns>西暦（取得できない場合:空白)</returns>
    ''' <remarks>資格確認日付西暦を取得する（前ゼロは取らない：20140401⇒2014.4.1とする）</remarks>
    Public Function GetSeireki(ByVal pDate As String) As String
        ' Converts a date whose first two characters are a year within an era into a western-year
        ' string. The GENGO2 row whose SDATE to EDATE range contains pDate supplies ADDNEN, the
        ' offset to add. No matching row returns "".
        GetSeireki = ""
        Dim sValue As String
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        cmdText = "SELECT * FROM GENGO2 Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            dR = oDB.ExecuteSql2(cmdText, -1)
            If dR.HasRows Then
                dR.Read()
                sValue = dR("ADDNEN")
                ' The first two characters are added to ADDNEN, and the rest of pDate is appended
                ' unchanged. For example, with ADDNEN 1988 and pDate "26.4.1", 26 + 1988 = 2014,
                ' giving "2014.4.1". The leading two characters must be digits or Integer.Parse
                ' throws.
                sValue = (Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(sValue))
                GetSeireki = sValue & pDate.Substring(2)
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("GetSeireki " & ex.Message, ex)
        Finally
            If dR IsNot Nothing Then dR.Dispose()
            oDB.Dispose()
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' 日付をミリ秒まで取得する（キー用）
    ''' </summary>
    ''' <returns>タイムスタンプ</returns>
    ''' <remarks></remarks>
    Public Function GetTimestamp() As String
        ' Produces the date and time to the second followed by a single tenths-of-a-second digit.
        ' For example, 987 ms gives Int(9.87) = 9, appended directly after the seconds. Two calls
        ' within the same 100 ms give the same value.
        Dim e As DateTime = DateTime.Now
        GetTimestamp = e.ToString("yyyy/MM/dd HH:mm:ss") & Int(e.Millisecond / 100).ToString

    End Function

    ''' <summary>
    ''' データリーダーからカラムの値を取得する
    ''' </summary>
    ''' <param name="myReader">データリーダー</param>
    ''' <param name="strName">フィールド名</param>
    ''' <param name="pNum">数値（trueの場合:未入力は0で返す)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetValue(ByVal myReader As Odbc.OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        ' Reads a named column from the reader's current row. GetOrdinal throws if the name is not
        ' in the result set, so callers must pass an existing column or alias. A NULL becomes "0"
        ' when pNum is True and "" otherwise. Any other value uses its ToString form.
        GetValue = ""
        Dim lngOrdinal As Integer
        lngOrdinal = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(lngOrdinal) Then
            If pNum Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(lngOrdinal).ToString
        End If
    End Function

    ''' <summary>
    ''' クォーテーション・セミコロンを削除する
    ''' </summary>
    ''' <param name="value">文字列</param>
    ''' <returns>処理した文字列</returns>
    ''' <remarks>Insert使用時にSQL一連を保護するため必ず使用のこと</remarks>
    Public Function SanitizeSQL(ByVal value As String) As String
        ' Removes every single quote and semicolon rather than escaping them. For example,
        ' "O'Neil;" becomes "ONeil", so the text stored differs from the input. Passing Nothing
        ' throws.
        Return value.Replace("'", "").Replace(";", "")
    End Function

    '当月レコード初期処理
    Public Function Data_Insert(ByVal pTable As String, ByVal pNendo As String, ByVal pTuki As String, ByVal pTcd As Integer, ByVal pHcd As Integer, ByVal pDiv As Integer) As Boolean
        ' Makes sure a row exists for the given year, optional month, TCD and HCD. If one is found
        ' it returns True without changing anything. Otherwise it builds an INSERT from the table
        ' schema: key columns get the passed values and the rest get empty defaults.
        Data_Insert = False
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim dtSchema As New DataTable
        Dim sType As String = ""
        Dim cmdText As String = ""
        Dim sItem As String = ""
        ' pNendo and pTuki are converted to Date by implicit conversion, so they must be date
        ' strings the current culture can parse, or the call throws before any database work.
        Dim dtNendo As Date = pNendo
        Dim dtTuki As Date = Nothing
        Dim iTCD As Integer = pTcd
        Dim iHCD As Integer = pHcd
        Dim iDiv As Integer = pDiv
        Dim sId As String = ""
        Dim cmdValue As String = ""
        Dim sKeyvalue As String = ""
        If pTuki = "" Then
            ' Without a month, the key omits TUKI and chkkey uses six zeros in the month slot. For
            ' example, year 2023, TCD 5, HCD 12, div 1 gives "2023" "000000" "05" "012" "01",
            ' which is 17 characters. A month of May 2023 would put "202305" in place of the
            ' zeros.
            sKeyvalue = " where NENDO = '" & dtNendo & "' and TCD = " & iTCD.ToString & " and HCD = " & iHCD.ToString
            sId = dtNendo.ToString("yyyy") & "000000" & iTCD.ToString("d2") & iHCD.ToString("d3") & iDiv.ToString("d2")
        Else
            dtTuki = pTuki
            sKeyvalue = " where NENDO = '" & dtNendo & "' and  TUKI = '" & dtTuki & "' and TCD = " & iTCD.ToString & " and HCD = " & iHCD.ToString
            sId = dtNendo.ToString("yyyy") & dtTuki.ToString("yyyyMM") & iTCD.ToString("d2") & iHCD.ToString("d3") & iDiv.ToString("d2")
        End If

        Try
            cmdText = "select tcd from " & pTable & sKeyvalue & ";"
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            dR = oDB.ExecuteSql2(cmdText, -1)
            ' An existing row counts as success. The early exit disconnects and disposes the
            ' reader itself, and the Finally block still disposes oDB.
            If dR.HasRows Then '既に年度分が存在していれば
                oDB.Disconnect()
                dR.Dispose()
                Data_Insert = True
                Exit Function
            End If
            dR.Dispose()

            ' The column order of the INSERT comes from the schema. The names and values loops
            ' walk the same rows, so each value lines up with its column.
            dtSchema = oDB.GetSchema(pTable.ToLower) 'スキーマを取得する()
            cmdText = "insert into " & pTable & " ("
            For i As Integer = 0 To dtSchema.Rows.Count - 1
                ' No comma is written before schema rows 0, 1 and 2, and one is written before
                ' every later row. The list is well formed only when two of the first three schema
                ' columns are updchk and pkseq, which add nothing, and no later column has those
                ' names.
                If i > 2 Then
                    cmdText = cmdText & ","
                End If
                sItem = dtSchema.Rows(i).Item("COLUMN_NAME")
                ' The skipped names are compared exactly in lower case, so the schema must report
                ' these column names in lower case.
                If sItem <> "updchk" AndAlso sItem <> "pkseq" Then
                    cmdText = cmdText & dtSchema.Rows(i).Item("COLUMN_NAME").ToString
                End If
            Next
            cmdText = cmdText & ")  VALUES("
            For i As Integer = 0 To dtSchema.Rows.Count - 1
                If i > 2 Then
                    cmdText = cmdText & ","
                End If
                sItem = dtSchema.Rows(i).Item("COLUMN_NAME")
                sType = dtSchema.Rows(i).Item("Type_Name")
                ' Known key columns get the passed year, month, codes and the composed chkkey.
                ' cdate gets the current time and fdate gets null. updchk and pkseq add nothing,
                ' so the database fills them.
                Select Case sItem
                    Case "nendo"
                        cmdText = cmdText & "'" & dtNendo & "'"
                        Continue For
                    Case "tuki"
                        If pTuki = "" Then
                            cmdText = cmdText & "null"
                            Continue For
                        Else
                            cmdText = cmdText & "'" & dtTuki & "'"
                            Continue For
                        End If
                    Case "tcd"
                        cmdText = cmdText & iTCD.ToString
                        Continue For
                    Case "hcd"
                        cmdText = cmdText & iHCD.ToString
                        Continue For
                    Case "div"
                        cmdText = cmdText & iDiv.ToString
                        Continue For
                    Case "chkkey"
                        cmdText = cmdText & "'" & sId & "'"
                        Continue For
                    Case "cdate"
                        ' Now is inserted through its default string form, quoted, so the database
                        ' must accept the local date-time text format.
                        cmdText = cmdText & "'" & Now & "'"
                        Continue For
                    Case "fdate"
                        cmdText = cmdText & "null"
                        Continue For
                    Case "updchk"
                        Continue For
                    Case "pkseq"
                        Continue For
                    Case Else
                        ' Any other column gets an empty string if its type name contains char,
                        ' date or time, and 0 for every other type.
                        If sType.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("date", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 Or _
                            sType.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            cmdText = cmdText & "''"
                        Else
                            cmdText = cmdText & "0"
                        End If
                End Select
            Next
            cmdText = cmdText & ");"

            ' The INSERT runs on the same connection that performed the existence check, and only
            ' after that check found no row.
            oDB.ExecuteSql(cmdText, -1)
            oDB.Disconnect()

            dtSchema.Dispose()
            Data_Insert = True
        Catch ex As Exception
            Throw New Exception("Data_Insert " & ex.Message, ex)
        Finally
            oDB.Dispose()
        End Try
    End Function

    Public Function Log_Put(ByVal pId As String, ByVal pNendo As String, ByVal pTuki As String, ByVal pHnam As String, ByVal pGyomu As String, ByVal pExp As String, Optional ByVal pDel As String = "") As Boolean
        ' Appends one row to log情報 using its own connection. Every text argument has its single
        ' quotes doubled. The date and time columns come from two separate reads of Now, formatted
        ' as yyyy/MM/dd and HH:mm:ss.
        Log_Put = False
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        cmdText = "insert into log情報 (id,nendo,tuki,hnm,業務,動作内容,日付,時間,削除flg) "
        cmdText = cmdText & "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo, "'", "''") & "','" & Replace(pTuki, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        cmdText = cmdText & Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            oDB.ExecuteSql(cmdText, -1)
            oDB.Disconnect()
            Log_Put = True
        Catch ex As Exception
            Throw New Exception("Log_Put " & ex.Message, ex)
        Finally
            oDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same log insert, but run on a connection the caller already opened. This overload neither
    ''' connects, disconnects nor disposes pdb, so the caller keeps ownership and must have
    ''' connected it first.
    ''' </summary>
    Public Function Log_Put(ByVal pdb As OdbcDbIf, ByVal pId As String, ByVal pNendo As String, ByVal pTuki As String, ByVal pHnam As String, ByVal pGyomu As String, ByVal pExp As String, Optional ByVal pDel As String = "") As Boolean
        Log_Put = False
        Dim cmdText As String = ""
        cmdText = "insert into log情報 (id,nendo,tuki,hnm,業務,動作内容,日付,時間,削除flg) "
        cmdText = cmdText & "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo, "'", "''") & "','" & Replace(pTuki, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        cmdText = cmdText & Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            pdb.ExecuteSql(cmdText, -1)
            Log_Put = True
        Catch ex As Exception
            Throw New Exception("Log_Put " & ex.Message, ex)
        Finally
        End Try
    End Function

    Public Function ERRCD削() As Boolean
        ' Deletes GNERR rows whose ERRCD equals the empty string. Under SQL comparison rules, rows
        ' where ERRCD is NULL do not match = '' and are kept.
        ERRCD削 = False
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        cmdText = "  Delete From GNERR as tb1 "
        cmdText += " where tb1.ERRCD = '' "
        Try
            oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            oDB.ExecuteSql(cmdText, -1)
            oDB.Disconnect()
            ERRCD削 = True
        Catch ex As Exception
            Throw New Exception("ERRCD削 " & ex.Message, ex)
        Finally
            oDB.Dispose()
        End Try

    End Function

    Public Function Refer3(ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As Decimal
        ' Returns the sum of pItem over the rows matching pCond. SUM always returns one row, and
        ' that row holds NULL when no rows match. The IsDBNull check turns that case into 0
        ' instead of letting CDec fail.
        Refer3 = 0
        Dim dR As Odbc.OdbcDataReader = Nothing
        Dim oDB As New OdbcDbIf
        Dim cmdText As String = ""
        Dim dT As New DataTable

        ' pItem is wrapped in sum() and aliased item. It may therefore be a column or an
        ' arithmetic expression, but not something already aggregated.
        pItem = "sum(" & pItem & ") as item"
        cmdText = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            cmdText = cmdText & " Where " & pCond
        End If
        cmdText += ";"
        Try
            If pDsn = "" Then
                oDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                oDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If
            dR = oDB.ExecuteSql2(cmdText, -1)
            If dR.HasRows Then
                dR.Read()
                If Not dR.IsDBNull(0) Then Refer3 = CDec(dR(0))
            End If
            oDB.Disconnect()
        Catch ex As Exception
            Throw New Exception("Refer3 " & ex.Message, ex)
        Finally
            If dR IsNot Nothing Then dR.Dispose()
            oDB.Dispose()
        End Try
    End Function

    Public Function Round(ByVal pValue As Decimal, ByVal pDigits As Integer, Optional ByVal pRound As Integer = 0) As Decimal
        ' Rounds pValue to pDigits decimal places. Mode 1 truncates toward zero, mode 2 rounds
        ' away from zero, and any other mode rounds half away from zero. For example, 1.235 at two
        ' digits gives 1.23, 1.24 and 1.24 respectively, and -1.235 in mode 1 gives
        ' Ceiling(-123.5) / 100 = -1.23.
        Round = 0
        ' 10 ^ pDigits is computed as a Double and then stored as a Decimal. Both branches scale
        ' the value, cut it with Floor or Ceiling, and scale it back.
        Dim dRate As Decimal = 10 ^ pDigits
        Select Case pRound
            Case 1 '切捨て
                ' The sign test swaps Floor and Ceiling, so truncation and rounding up are
                ' measured from zero instead of toward negative infinity.
                If pValue > 0 Then
                    Round = (Math.Floor(pValue * dRate)) / dRate
                Else
                    Round = (Math.Ceiling(pValue * dRate)) / dRate
                End If
            Case 2 '切上げ
                If pValue > 0 Then
                    Round = (Math.Ceiling(pValue * dRate)) / dRate
                Else
                    Round = (Math.Floor(pValue * dRate)) / dRate
                End If
            Case Else '四捨五入
                Round = Math.Round(pValue, pDigits, MidpointRounding.AwayFromZero)
        End Select
    End Function

    '========== テキスト処理 ======================================================================================

    Public Const PROCESS_QUERY_INFOMATION As Long = &H400
    Public Const STILL_ACTIVE As Long = &H103
    Public Declare Ansi Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    Public Declare Ansi Function OpenProcess Lib "kernel32" Alias "OpenProcess" (ByVal dwDesiredAccess As Long, _
        ByVal bInheritHandle As Long, ByVal dwProcessId As Long) As Long
    Public Declare Ansi Function CloseHandle Lib "kernel32" Alias "CloseHandle" (ByVal hObject As Long) As Long
    Public Declare Ansi Function GetExitCodeProcess Lib "kernel32" Alias "GetExitCodeProcess" (ByVal hProcess As Long, ByVal lpExitCode As Long) As Long

    ''' <summary>
    ''' Opens FilePath for appending in the system default encoding. It retries up to 10 times, 100
    ''' ms apart, about one second in all, while another process holds the file. On success the
    ''' caller owns StrWrt and must close it. After 10 failures it returns False and StrWrt is not
    ''' assigned.
    ''' </summary>
    Public Function LogFileOpen(ByVal FilePath As String, ByRef StrWrt As IO.StreamWriter) As Boolean

        Dim tries As Integer = 0
        While tries < 10
            Try
                StrWrt = New IO.StreamWriter(FilePath, True, System.Text.Encoding.Default)
                LogFileOpen = True
            Catch ex As Exception
                System.Threading.Thread.Sleep(100)
                tries += 1
                Continue While
            End Try
            ' Reached only after a successful open, because the Catch path skips it with Continue
            ' While.
            Exit While
        End While
        If tries >= 10 Then
            LogFileOpen = False
        End If

    End Function

    Public Function LogWrite(ByVal pMess As String) As Boolean
        ' A missing or empty LogPath setting turns logging off. In VB, Nothing compares equal to
        ' "", so both cases return True at once.
        Dim lpath As String = System.Configuration.ConfigurationManager.AppSettings("LogPath")
        If lpath = "" Then
            LogWrite = True
            Exit Function
        End If
        lpath += "/"
        Dim today As DateTime = DateTime.Now
        ' One file per day, named KL- followed by yyyyMMdd and .log. The forward slash added above
        ' and this leading backslash both end up in the path.
        Dim logfile As String = "\KL-" & today.ToString("yyyyMMdd") & ".log"
        Dim mess As String = ""
        Dim StrWrt As IO.StreamWriter = Nothing
        mess = today.ToString("yyyy/MM/dd HH:mm:ss") & " " & pMess
        ' The function returns True whether or not the file could be opened or written, so callers
        ' cannot detect a lost log line.
        If LogFileOpen(lpath & logfile, StrWrt) = False Then
            LogWrite = True
            Exit Function
        End If
        Try
            StrWrt.WriteLine(mess)
        Catch ex As Exception
        Finally
            ' Closing happens in Finally so the file is released even if WriteLine throws. That
            ' exception is then swallowed.
            StrWrt.Close()
        End Try
        LogWrite = True
    End Function

    ''' <summary>
    ''' Cuts pStr to at most pLen bytes of Shift_JIS. Text that is empty, a pLen below 1, or text
    ''' already within the limit comes back unchanged. Longer text is cut at byte pLen and decoded
    ''' again.
    ''' </summary>
    Public Function StrCut(ByVal pStr As String, ByVal pLen As Integer) As String
        Dim enc As System.Text.Encoding
        Dim buf() As Byte
        Dim iLen As Integer
        Dim mStr As String

        enc = System.Text.Encoding.GetEncoding("Shift_JIS")

        iLen = enc.GetByteCount(pStr)
        If ((pLen < 1) Or (pStr.Length < 1)) Then
            Return pStr
        End If

        If (iLen <= pLen) Then
            Return pStr
        End If

        buf = enc.GetBytes(pStr)

        mStr = enc.GetString(buf, 0, pLen)
        ' A cut can fall between the two bytes of a double-byte character. The code takes a
        ' trailing null character or "・" in the decoded text as a sign of that, and decodes one
        ' byte fewer so the partial character is dropped.
        If mStr.EndsWith(vbNullChar) Or mStr.EndsWith("・") Then
            mStr = enc.GetString(buf, 0, pLen - 1)
        End If

        Return mStr
    End Function

    ''' <summary>
    ''' 区分名表示１　区分名で作表する場合に使用する ex．"（一般・退職分）"
    ''' </summary>
    ''' <param name="pCd">区分コード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 区分名表示1(ByVal pCd As Integer) As String
        区分名表示1 = ""

        ' Maps an exact code to its label in parentheses. For example, 42 and 47 give the two
        ' 70-and-over general labels with benefit-rate details. Codes listed with no statement,
        ' and any code not listed, leave the result "".
        Select Case pCd
            Case 0, 10, 20
                区分名表示1 = "（全体）"
            Case 1, 11, 21, 41
                区分名表示1 = "（一般分）"
            Case 2, 7, 12, 22
                区分名表示1 = "（70歳以上一般分）"
            Case 42
                区分名表示1 = "（70歳以上一般分（８・９割給付分））"
            Case 47
                区分名表示1 = "（70歳以上一般分（内　９割給付分））"
            Case 3, 6
                区分名表示1 = "（70歳以上現役並み所得者分）"
            Case 43
                区分名表示1 = " （70歳以上現役並み所得者分（７・８割給付分））"
            Case 46
                区分名表示1 = "（70歳以上現役並み所得者分（内　８割給付分））"
            Case 13, 23
                区分名表示1 = "（70歳以上一定以上所得者分）"
            Case 4, 44
                区分名表示1 = "（未就学児分）"
            Case 14, 24
                区分名表示1 = "（３歳未満分）"
            Case 5
                区分名表示1 = "（前期高齢者分）"
            ' These codes have their own Case lines but no assignment, so they return the initial
            ' empty string.
            Case 8
            Case 9
            Case 15
            Case 16
            Case 17
            Case 18
            Case 19
            Case 45
        End Select

    End Function

    Public Function 区分名表示2(ByVal pCd As Integer) As String
        区分名表示2 = ""

        ' Only the tens digit counts: the code is formatted to at least two digits and its first
        ' character is taken. For example, 23 gives "2", and 5 becomes "05" and gives "0". A tens
        ' digit of 3 or 5 to 9 returns "".
        Select Case Left(Format(pCd, "00"), 1)
            Case "0"
                区分名表示2 = "【全　体　分】"
            Case "1"
                区分名表示2 = "【H17年度分　再掲】"
            Case "2"
                区分名表示2 = "【H16年度以前分　再掲】"
            Case "4"
                区分名表示2 = "【H18～23年度分　再掲】"
        End Select

    End Function

    Public Function 区分名表示3(ByVal pCd As Integer) As String
        区分名表示3 = ""

        ' Exact mapping from code to a benefit-rate label. Several different codes share a label,
        ' for example 1, 3 and 5 all give the 7割 label. Any code not listed returns "".
        Select Case pCd
            Case 0
                区分名表示3 = "一般分"
            Case 1, 41
                区分名表示3 = "一般分(７割給付)"
            Case 2, 42
                区分名表示3 = "一般分(８割給付)"
            Case 3, 43
                区分名表示3 = "一般分(７割給付)"
            Case 4, 44
                区分名表示3 = "一般分(８割給付)"
            Case 5
                区分名表示3 = "一般分(７割給付)"
            Case 6, 46
                区分名表示3 = "一般分(８割給付)"
            Case 7, 47
                区分名表示3 = "一般分(９割給付)"
            Case Else
                区分名表示3 = ""
        End Select

    End Function
    ''' <summary>
    ''' 区分名表示4　区分名で作表する場合に使用する ex．"別紙様式１－①－ａ"
    ''' </summary>
    ''' <param name="pCd">区分コード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 区分名表示4(ByVal pCd As Integer) As String
        Dim wk As String = ""
        ' Chooses the form label from the ones digit, so 1, 11 and 41 all give the ①-ａ label and
        ' 43 gives ①-ｃ. Ones digits 5 to 9 and 0 give "".
        Select Case Right(Format(pCd, "00"), 1)
            Case "1"
                wk = "別紙様式１－①－ａ"
            Case "2"
                wk = "別紙様式１－①－ｂ"
            Case "3"
                wk = "別紙様式１－①－ｃ"
            Case "4"
                wk = "別紙様式１－①－ｄ"
            Case "5"
                wk = ""
            Case "6"
                wk = ""
            Case "7"
                wk = ""
            Case Else
                wk = ""
        End Select
        ' Code 0 is forced to "" after the digit lookup, whatever that lookup produced.
        Select Case pCd
            Case 0  'ALL
                wk = ""
        End Select
        Return wk
    End Function
    ''' <summary>
    ''' 区分名表示4_2
    ''' </summary>
    ''' <param name="pCd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 区分名表示4_2(ByVal pCd As Integer) As String
        Dim wk As String = ""
        ' Same ones-digit rule as 区分名表示4, but it returns the ② series of form labels. For example,
        ' 44 gives ②-ｄ and code 0 gives "".
        Select Case Right(Format(pCd, "00"), 1)
            Case "1"
                wk = "別紙様式１－②－ａ"
            Case "2"
                wk = "別紙様式１－②－ｂ"
            Case "3"
                wk = "別紙様式１－②－ｃ"
            Case "4"
                wk = "別紙様式１－②－ｄ"
            Case "5"
                wk = ""
            Case "6"
                wk = ""
            Case "7"
                wk = ""
            Case Else
                wk = ""
        End Select
        Select Case pCd
            Case 0  'ALL
                wk = ""
        End Select
        Return wk
    End Function

    Public Function 区分名表示5(ByVal pCd As Integer) As String
        Dim wk As String = ""
        ' Only codes whose ones digit is 1 get a formula line. For example, 12 or 40 returns "" at
        ' once.
        If Right(Format(pCd, "00"), 1) <> "1" Then
            wk = ""
            Return wk
        End If
        ' Codes 11 and 21 use the formula with the 一定以上所得者 and ３歳未満 terms. Every other code ending
        ' in 1, such as 1, 31 or 41, uses the 現役並み所得者 and 未就学児 version.
        Select Case pCd
            Case 11, 21
                wk = "＜一般分＝全体－（７０歳以上一般分＋７０歳以上一定以上所得者分＋３歳未満分）＞"
            Case Else
                wk = "＜一般分＝全体－（７０歳以上一般分＋７０歳以上現役並み所得者分＋未就学児分）＞"
        End Select
        Return wk
    End Function

    Function 区分名表示6(ByVal pCd As Integer) As String
        区分名表示6 = ""

        ' Chooses the label from the ones digit alone. For example, 23 and 43 both give the
        ' 現役並み所得者 label, and ones digits 6 to 9 return "".
        Select Case Right(Format(pCd, "00"), 1)
            Case "0"
                区分名表示6 = "（全　体）"
            Case "1"
                区分名表示6 = "（一般分）"
            Case "2"
                区分名表示6 = "（７０歳以上一般分）"
            Case "3"
                区分名表示6 = "（７０歳以上現役並み所得者分）"
            Case "4"
                区分名表示6 = "（未就学児分）"
            Case "5"
                区分名表示6 = "（前期高齢者分）"
            Case Else
                区分名表示6 = ""
        End Select

    End Function

End Class
