Imports System.Text
Imports System.IO
Imports System.Configuration
Imports System.Reflection
Imports System.Threading


''' <summary>
''' Shared helpers for ODBC lookups and inserts, INI file access, text log files, rounding,
''' Shift_JIS truncation and code-to-caption lookups. Most database helpers build their SQL by
''' string concatenation, open their own OdbcDbIf connection with a fixed DSN (or pDsn where
''' offered), read at most the first row, and dispose the reader and connection in Finally. Failures
''' are rethrown wrapped with the method name as a message prefix and the original kept as inner
''' exception. Refer and Data_Insert read the column types from GetSchema so that missing values
''' become "0"/0 for numeric columns and ''/"" for text and date columns. The Log_Put and
''' CyouLog_Put overloads that take a pdb run on the caller's open connection and leave connecting
''' and closing to the caller.
''' </summary>
Public Class ClsCommon



    ''' <summary>
    ''' Being a Structure, this is copied on every assignment or ByVal pass, so a callee that
    ''' changes its copy does not change the caller's values.
    ''' </summary>
    Public Structure Param_Struct
        Public guserid As String
        Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer '1ケタ分
        Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer '2ケタ分
        Public gﾈﾝｹﾞﾂ As Date
        Public gﾈﾝﾄﾞ As Date
        Public gdiv As Integer ' Union分、インテグレート分、とか
        Public gklpara As String '前年度に依存する場合、パラメータ       左から
        '                         Free Click 保存  セット　　
        Public gmenu As String '部分に依存する場合、パラメータ       左から
        '                         Free Click 保存  セット　　
        Public gmenu1 As String
        Public gmenu2 As String
        Public gmenu3 As String
        Public gken As String
        Public ggap As String
        Public gopt1 As String
        Public gopt2 As String
        Public gopt3 As String

        Public gLock As Integer
        Public gkis As String
        Public gikbn1 As Integer
        Public gikbn2 As Integer
        Public gikbn3 As Integer
        Public gskbn1 As String
        Public gskbn2 As String
        Public gskbn3 As String

        Public gCd1 As Integer
        Public gCd2 As Integer
        Public gCd3 As Integer
        Public gCd4 As Integer
        Public gCd5 As Integer

        Public gTitanNo As String

    End Structure

    Public Structure MenuF
        Public 処理F As Integer
        Public 県計F As Integer
        Public 複保F As Integer
        Public 継続F As String
        Public 再設F As Integer
        ''' <summary>
        ''' The array stays Nothing until a caller ReDims it; copying a MenuF copies only the array
        ''' reference, so both copies share the same elements.
        ''' </summary>
        Public 選択F() As Integer
    End Structure

    '   印刷選択 構造体定義
    Public Structure PriSel_Struct
        ''' <summary>
        ''' Like 選択F, Sel is Nothing until sized, and copies of the structure share one array.
        ''' </summary>
        Public Sel() As Integer
    End Structure

    '   エラーログの書式: {0}=IPアドレス {1}=ブラウザ {2}=ユーザID {3}=画面 {4}=処理 {5}=Source {6}=Message
    Public ReadOnly ErrorLogMessageFormat As String = "USERIP={0} BROWSER={1} USER={2} {3}_{4}  {5}: {6}"

    '   接続先 DSN・ユーザ・パスワード（GanClass が使う。NanClass は同じ値を直接渡す）
    Public ReadOnly dbname As String = "kokuho"
    ''' <summary>
    ''' The methods in this class do not read these fields: each passes its own literal DSN and
    ''' account to Connect, so editing the fields changes only code that reads them directly.
    ''' </summary>
    Public ReadOnly odbcuser As String = "kokuho"
    Public ReadOnly odbcpass As String = "kokuho"

    Public Const PROCESS_QUERY_INFOMATION As Long = 1024
    Public Const STILL_ACTIVE As Long = 259

    '   ini-file    
    Declare Function GetPrivateProfileString Lib "kernel32" _
    Alias "GetPrivateProfileStringA" _
      (ByVal lpApplicationName As String, _
       ByVal lpKeyName As String, ByVal lpDefault As String, _
       ByVal lpReturnedString As String, _
       ByVal nSize As Integer, _
       ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Both profile functions are bound to their ANSI (A) entry points, so section, key, value and
    ''' path strings are converted to the system code page on the way in and on the way out.
    ''' </summary>
    Declare Function WritePrivateProfileString Lib "kernel32" _
    Alias "WritePrivateProfileStringA" _
     (ByVal lpAppName As String, _
     ByVal lpKeyName As String, _
     ByVal lpString As String, _
     ByVal lplFileName As String) As Integer
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Declare Function OpenProcess Lib "kernel32" _
     (ByVal dwDesiredAccess As Long, _
     ByVal bInheritHandle As Long, _
     ByVal dwProcessId As Long) As Long
    Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long
    Declare Function GetExitCodeProcess Lib "kernel32" _
     (ByVal hProcess As Long, _
     ByVal lpExitCode As Long) As Long
    ''' <summary>
    ''' Returns "" when the API copies nothing, which covers a missing section, a missing key and a
    ''' key with an empty value, because the default passed in is empty.
    ''' </summary>
    Public Function Inifile_Read(ByVal pFile As String, ByVal pApp As String, ByVal pKey As String) As String
        Dim sec As Integer
        Dim buf As String

        ' The ByVal String in a Declare is marshalled as a writable buffer, so the API fills these
        ' 255 characters in place; longer values come back truncated to fit.
        buf = Space(255)
        Inifile_Read = ""
        Dim def As String
        def = ""
        sec = GetPrivateProfileString(pApp, pKey, def, buf, buf.Length, pFile)
        If sec <> 0 Then
            ' The API writes a null terminator after the value, so the text is cut there. For
            ' example, a stored value ABC leaves "ABC" & vbNullChar & spaces, and the result is
            ' "ABC".
            Inifile_Read = buf.Substring(0, buf.IndexOf(vbNullChar))
        End If
    End Function
    ''' <summary>
    ''' The API's success flag is stored in sec and goes no further, so this Sub gives callers no
    ''' way to learn whether the write worked.
    ''' </summary>
    Public Sub Inifile_Write(ByVal pFile As String, ByVal pApp As String, ByVal pKey As String, ByVal pParam As String)
        Dim sec As Integer
        sec = WritePrivateProfileString(pApp, pKey, pParam, pFile)
    End Sub

    ''' <summary>
    ''' Returns the selected item from the first row as text; a missing row or a NULL value gives
    ''' "0" for numeric columns and "" otherwise, so callers can tell the column type from the empty
    ''' result.
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String,
                          Optional pCond As String = "", Optional pDsn As String = "") As String
        Refer = ""
        Dim aFlg As Boolean = False
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""
        Dim wDt As New DataTable
        Dim colType As String
        Dim x_num As Boolean = False

        ' Any arithmetic sign marks pItem as an expression. For example "a+b" becomes "SELECT a+b
        ' as item FROM t" and is read back through the alias. Such an expression is always treated
        ' as numeric, so a NULL result comes back as "0".
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            aFlg = True
            x_num = True
            pItem = pItem & " as item"
        End If

        mySQL = "SELECT " & pItem & " FROM " & pTable

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " Where " & pCond
        End If
        mySQL = mySQL & ";"

        Try
            If pDsn = "" Then
                myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                myDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If

            ' For a plain column, its type is looked up by matching COLUMN_NAME against the
            ' lower-cased pItem. Any char, date or time type counts as text and any other type as
            ' numeric. If no schema row matches, for example because pItem carries a table prefix,
            ' x_num stays False.
            If Not aFlg Then
                wDt = myDB.GetSchema(pTable.ToLower)
                For j As Integer = 0 To wDt.Rows.Count - 1
                    If wDt.Rows(j).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        colType = wDt.Rows(j).Item("TYPE_NAME")
                        If colType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            colType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            colType.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            colType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            colType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            x_num = False
                            Exit For
                        Else
                            x_num = True
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Only the first row is read; any further rows the condition matches are ignored.
            dr = myDB.ExecuteSql2(mySQL, -1)

            If dr.HasRows Then
                dr.Read()
                If aFlg Then
                    ' The alias "item" is used here because an expression has no column name of
                    ' its own to look up.
                    Refer = GetValue(dr, "item", x_num)
                Else
                    Refer = GetValue(dr, pItem, x_num)
                End If
            Else

                ' With no matching row, the result is the same as for a NULL value, so callers
                ' cannot tell "no row" from "NULL".
                If x_num Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If

        Catch thr As Exception
            ' The inner exception is kept, so the ODBC error detail remains available behind the
            ' "Refer " prefix.
            Throw New Exception("Refer " & thr.Message, thr)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Numeric variant of Refer: no schema lookup is done, and both a missing row and a NULL value
    ''' give 0.
    ''' </summary>
    Public Function Refer2(pTable As String, pItem As String,
                          Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Refer2 = 0
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""
        Dim wDt As New DataTable

        ' The alias has no effect on the result here, because the value is read by ordinal 0
        ' rather than by name.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem & " as item"
        End If

        mySQL = "SELECT " & pItem & " FROM " & pTable

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " Where " & pCond
        End If
        mySQL = mySQL & ";"

        Try
            If pDsn = "" Then
                myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                myDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If

            dr = myDB.ExecuteSql2(mySQL, -1)

            If dr.HasRows Then
                dr.Read()
                ' dr(0) is converted implicitly to Decimal, so a non-numeric text value raises an
                ' InvalidCastException, which the Catch below wraps as "Refer2 ...".
                If Not dr.IsDBNull(0) Then Refer2 = dr(0)
            End If

        Catch thr As Exception
            Throw New Exception("Refer2 " & thr.Message, thr)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' pKbn = 1 asks "does a row exist?"; any other pKbn reverses the answer and asks "is the value
    ''' absent?". For example, Exist(1, "A01", "T", "CODE") runs SELECT CODE FROM T Where CODE =
    ''' 'A01' and returns True if a row comes back, while Exist(0, ...) on the same data returns
    ''' False.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""

        ' Single quotes in pData are doubled so the value stays inside its string literal; pCond
        ' is appended with AND exactly as given.
        mySQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = '" & Replace(pData, "'", "''") & "'"

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " AND " & pCond
        End If
        mySQL = mySQL & ";"

        Dim myReader As Odbc.OdbcDataReader = Nothing
        Try
            ' Unlike Refer, the Exist overloads have no DSN parameter and always use the fixed
            ' data source.
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            myReader = myDB.ExecuteSql2(mySQL, -1)

            If myReader.HasRows Then
                '   存在チェック
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '   存在チェック
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If

        Catch thr As Exception
            Throw New Exception("Exist " & thr.Message, thr)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Long overload: the number is concatenated unquoted, so the column is compared as a number
    ''' rather than as text.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As Long, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""

        mySQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " AND " & pCond
        End If
        mySQL = mySQL & ";"

        Dim myReader As Odbc.OdbcDataReader = Nothing
        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            myReader = myDB.ExecuteSql2(mySQL, -1)

            If myReader.HasRows Then
                '   存在チェック
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '   存在チェック
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If

        Catch thr As Exception
            Throw New Exception("Exist " & thr.Message, thr)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function


    Public Function Exist(pKbn As Integer, pData As Decimal, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""

        ' & turns the Decimal into text using the current culture's number formatting before it
        ' enters the SQL.
        mySQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " AND " & pCond
        End If
        mySQL = mySQL & ";"

        Dim myReader As Odbc.OdbcDataReader = Nothing
        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            myReader = myDB.ExecuteSql2(mySQL, -1)

            If myReader.HasRows Then
                '   存在チェック
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                '   存在チェック
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If

        Catch thr As Exception
            Throw New Exception("Exist " & thr.Message, thr)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks up the GENGO row whose SDATE–EDATE range contains pDate and counts years from that
    ''' row's start year, with the start year counted as year 1.
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String
        GetWareki = ""
        Dim jnen As String
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""

        mySQL = "SELECT * FROM GENGO Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"

        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            dr = myDB.ExecuteSql2(mySQL, -1)

            If dr.HasRows Then
                dr.Read()
                Dim gengo As String = dr("GENGO")
                jnen = dr("SDATE") '西暦年
                jnen = jnen.Substring(0, 4)
                ' Example: for pDate "2020/05/01" and SDATE "2019/05/01", the year is 2020 - 2019
                ' + 1 = 2, so the result is GENGO & " 2". pDate must start with a four-digit year,
                ' or Integer.Parse throws. When no range matches, the result stays "".
                jnen = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(jnen)) + 1

                GetWareki = gengo & " " & jnen.ToString

            End If

        Catch thr As Exception
            Throw New Exception("GetWareki " & thr.Message, thr)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function

    '   和暦（元年を 1 とする）: ClsCommon2 の同名関数で求める
    Public Function GetWarekiR(ByVal pDate As String) As String
        ' A new ClsCommon2 is created on every call and its gDsn is set before its GetWarekiR
        ' runs; the result is returned unchanged.
        Return New ALLANEX.ClsCommon2 With {.gDsn = "kokuho"}.GetWarekiR(pDate)
    End Function

    ''' <summary>
    ''' Reverse conversion: the first two characters of pDate are read as the era year, the matching
    ''' GENGO2 row's ADDNEN is added to them, and the rest of pDate is kept as it is.
    ''' </summary>
    Public Function GetSeireki(ByVal pDate As String) As String
        GetSeireki = ""
        Dim nen As String
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""

        mySQL = "SELECT * FROM GENGO2 Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"

        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            dr = myDB.ExecuteSql2(mySQL, -1)

            If dr.HasRows Then
                dr.Read()
                nen = dr("ADDNEN")
                ' Example: for pDate "05/04/01" and ADDNEN 1000, the year is 5 + 1000 = 1005, so
                ' the result is "1005/04/01". When no GENGO2 range matches, the result is "".
                nen = Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(nen)
                GetSeireki = nen.ToString & pDate.Substring(2)
            End If

        Catch thr As Exception
            Throw New Exception("GetSeireki " & thr.Message, thr)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function
    ' タイムスタンプ
    Public Function GetTimestamp() As String
        Dim now As DateTime = DateTime.Now
        ' A tenths-of-a-second digit (0–9) is appended straight after the seconds with no
        ' separator, so 12:00:59.857 ends in "…12:00:598". In a custom format the "/" becomes the
        ' current culture's date separator.
        GetTimestamp = now.ToString("yyyy/MM/dd HH:mm:ss") & CStr(Int(now.Millisecond / 100))
    End Function


    ''' <summary>
    ''' Reads a column by name, turning NULL into "0" when pNum is set and into "" otherwise.
    ''' GetOrdinal throws if the reader has no column of that name. Non-null values use the provider
    ''' type's ToString, which follows the current culture.
    ''' </summary>
    Public Function GetValue(ByVal myReader As System.Data.Odbc.OdbcDataReader, ByVal strName As String,
                             ByVal pNum As Boolean) As String

        GetValue = ""
        Dim intOrdinal As Int32
        intOrdinal = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(intOrdinal) Then
            If pNum Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(intOrdinal).ToString()
        End If
    End Function

    Public Function SanitizeSQL(ByVal value As String) As String
        ' Removes every single quote, semicolon, comma and double quote rather than escaping them.
        ' For example, "O'Neil, J" becomes "ONeil J". A Nothing value throws a
        ' NullReferenceException.
        Return value.Replace("'", "").Replace(";", "").Replace(",", "").Replace("""", "")
    End Function

    '処理年度作成
    Public Function Data_Insert(pTable As String,
                                pNendo As String,
                                pTuki As String,
                                pTcd As Integer,
                                pHcd As Integer,
                                pDiv As Integer) As Boolean
        Data_Insert = False
        Dim ret As Boolean = False
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim wDt As New DataTable
        Dim typeNam As String = ""
        Dim colNam As String = ""
        ' The implicit String-to-Date conversion runs before the Try, so an unparsable pNendo
        ' raises an InvalidCastException without the "Data_Insert " prefix.
        Dim uNen As Date = pNendo
        Dim uTuki As Date = Nothing
        Dim uTcd As Integer = pTcd
        Dim uHcd As Integer = pHcd
        Dim uUDiv As Integer = pDiv

        Dim uPKey As String = ""
        Dim uwhere1 As String = ""
        Dim mySQL As String = ""

        ' An empty pTuki means a yearly row: the key gets "000000" in place of a month. For
        ' example, with NENDO in 2021, tcd 7, hcd 45 and div 1, the key is
        ' "2021"+"000000"+"07"+"045"+"01" = "20210000000704501".
        If pTuki = "" Then
            ' The Date is concatenated through VB's string conversion, which uses the current
            ' culture's short date pattern and omits the time at midnight, so the stored NENDO
            ' must compare equal to that text.
            uwhere1 = " where NENDO = '" & uNen & "' and TCD = " & uTcd.ToString _
                                                          & " and HCD = " & uHcd.ToString
            uPKey = uNen.ToString("yyyy") & "000000" & uTcd.ToString("d2") & uHcd.ToString("d3") & uUDiv.ToString("d2")

        Else
            uTuki = pTuki
            uwhere1 = " where NENDO = '" & uNen & "' and  TUKI = '" & uTuki & "'" _
                                 & " and TCD = " & uTcd.ToString _
                                 & " and HCD = " & uHcd.ToString
            ' Monthly key example: with NENDO in 2021 and TUKI in June 2021, the key is
            ' "2021"+"202106"+"07"+"045"+"01" = "20212021060704501". The key does not include div
            ' in the existence check above.
            uPKey = uNen.ToString("yyyy") & uTuki.ToString("yyyyMM") & uTcd.ToString("d2") & uHcd.ToString("d3") & uUDiv.ToString("d2")
        End If

        Try
            mySQL = "select tcd from " & pTable & uwhere1 & ";"
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            dr = myDB.ExecuteSql2(mySQL, -1)

            ' An existing row makes the method return True without inserting anything, so True
            ' means "the row is present now", not "a row was added". The Finally block still
            ' disposes myDB.
            If dr.HasRows Then
                myDB.Disconnect()
                dr.Dispose()
                Return True
            End If
            dr.Dispose()

            wDt = myDB.GetSchema(pTable.ToLower)
            mySQL = "insert into " & pTable & " ("
            ' Commas are placed before every column from schema index 3 onward and before none at
            ' indices 0–2. The column list is therefore well formed only when exactly one of the
            ' first three columns is neither updchk nor pkseq, and neither of those two appears
            ' later. The VALUES loop below uses the same rule, so the two lists line up.
            For j As Integer = 0 To wDt.Rows.Count - 1
                If j > 2 Then mySQL += ","
                colNam = wDt.Rows(j).Item("COLUMN_NAME")
                If colNam <> "updchk" AndAlso
                    colNam <> "pkseq" Then
                    mySQL += wDt.Rows(j).Item("COLUMN_NAME").ToString
                End If
            Next
            mySQL += ")  VALUES("

            For j As Integer = 0 To wDt.Rows.Count - 1
                If j > 2 Then mySQL += ","
                colNam = wDt.Rows(j).Item("COLUMN_NAME")
                typeNam = wDt.Rows(j).Item("Type_Name")
                ' The schema reports column names in lower case, which these Case labels rely on.
                ' Key columns get the values computed above, and cdate gets Now converted with the
                ' current culture.
                Select Case colNam
                    Case "nendo"
                        mySQL += "'" & uNen & "'"
                    Case "tuki"
                        If pTuki = "" Then
                            mySQL += "null"
                        Else
                            mySQL += "'" & uTuki & "'"
                        End If
                    Case "tcd"
                        mySQL += uTcd.ToString
                    Case "hcd"
                        mySQL += uHcd.ToString
                    Case "div"
                        mySQL += uUDiv.ToString
                    Case "chkkey"
                        mySQL += "'" & uPKey & "'"
                    Case "cdate"
                        mySQL += "'" & Now & "'"
                    Case "fdate"
                        mySQL += "null"
                    ' updchk and pkseq write nothing, which matches their omission from the column
                    ' list.
                    Case "updchk"
                    Case "pkseq"
                        '自動採番フィールドは除く
                    Case Else
                        ' Every other column gets an empty string for char, date and time types
                        ' and 0 for all other types, the same text/numeric split that Refer uses.
                        If typeNam.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            typeNam.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            typeNam.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            typeNam.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            typeNam.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            mySQL += "''"
                        Else
                            mySQL += "0"
                        End If
                End Select
            Next
            mySQL += ");"
            myDB.ExecuteSql(mySQL, -1)

            ' Disconnect happens only on the success path here; after an exception, the Finally
            ' block only disposes the connection.
            myDB.Disconnect()
            wDt.Dispose()
            ret = True
        Catch thr As Exception
            Throw New Exception("Data_Insert " & thr.Message, thr)
        Finally
            myDB.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Writes one row to log情報 on its own connection. Every text argument has its single quotes
    ''' doubled, and the current date and time are stored as separate "yyyy/MM/dd" and "HH:mm:ss"
    ''' strings.
    ''' </summary>
    Public Function Log_Put(pId As String,
                           pNendo As String,
                           pTuki As String,
                           pHnam As String,
                           pGyomu As String,
                           pExp As String,
                           Optional pDel As String = "") As Boolean
        Dim myDB As New OdbcDbIf
        Dim ret As Boolean = False

        Dim mySQL As String = "insert into log情報 (id,nendo,tuki,hnm,業務,動作内容,日付,時間,削除flg) "
        mySQL += "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo, "'", "''") & "','" & Replace(pTuki, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        mySQL += Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            myDB.ExecuteSql(mySQL, -1)

            myDB.Disconnect()
            ret = True
        Catch thr As Exception
            Throw New Exception("Log_Put " & thr.Message, thr)
        Finally
            myDB.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Same insert as the overload above, but on the caller's open connection: nothing here
    ''' connects, disconnects or disposes it, so the statement runs alongside whatever the caller is
    ''' doing on pdb.
    ''' </summary>
    Public Function Log_Put(pdb As OdbcDbIf,
                           pId As String,
                           pNendo As String,
                           pTuki As String,
                           pHnam As String,
                           pGyomu As String,
                           pExp As String,
                           Optional pDel As String = "") As Boolean
        Dim ret As Boolean = False

        Dim mySQL As String = "insert into log情報 (id,nendo,tuki,hnm,業務,動作内容,日付,時間,削除flg) "
        mySQL += "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo, "'", "''") & "','" & Replace(pTuki, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        mySQL += Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            pdb.ExecuteSql(mySQL, -1)
            ret = True

        Catch thr As Exception
            Throw New Exception("Log_Put " & thr.Message, thr)
        Finally
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Same pattern as Log_Put, writing to 調log情報 with two year values. The error prefix comes from
    ''' reflection, so the message reads "CyouLog_Put" followed directly by the inner message, with
    ''' no space.
    ''' </summary>
    Public Function CyouLog_Put(pId As String,
                           pNendo1 As String,
                           pNendo2 As String,
                           pHnam As String,
                           pGyomu As String,
                           pExp As String,
                           Optional pDel As String = "") As Boolean
        Dim myDB As New OdbcDbIf
        Dim ret As Boolean = False

        Dim mySQL As String = "insert into 調log情報 (id, nendo1, nendo2, hnm, 業務, 動作内容, 日付, 時間, 削除flg) "
        mySQL += "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo1, "'", "''") & "','" & Replace(pNendo2, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        mySQL += Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            myDB.ExecuteSql(mySQL, -1)

            myDB.Disconnect()
            ret = True
        Catch thr As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod().Name & thr.Message, thr)
        Finally
            myDB.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Caller-connection overload: pdb must already be connected, and it stays open and owned by
    ''' the caller.
    ''' </summary>
    Public Function CyouLog_Put(pdb As OdbcDbIf,
                           pId As String,
                           pNendo1 As String,
                           pNendo2 As String,
                           pHnam As String,
                           pGyomu As String,
                           pExp As String,
                           Optional pDel As String = "") As Boolean
        Dim ret As Boolean = False

        Dim mySQL As String = "insert into 調log情報 (id, nendo1, nendo2, hnm, 業務, 動作内容, 日付, 時間, 削除flg) "
        mySQL += "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo1, "'", "''") & "','" & Replace(pNendo2, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        mySQL += Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            pdb.ExecuteSql(mySQL, -1)
            ret = True

        Catch thr As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod().Name & thr.Message, thr)
        Finally
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' pdb is typed As Object, so ExecuteSql is bound at run time. Any object with a compatible
    ''' ExecuteSql(String, Integer) will do; one without it raises a MissingMemberException, which
    ''' is wrapped. The method returns True whenever no exception occurs.
    ''' </summary>
    Public Function CyouLog_Put2(pdb As Object,
                           pId As String,
                           pNendo1 As String,
                           pNendo2 As String,
                           pHnam As String,
                           pGyomu As String,
                           pExp As String,
                           Optional pDel As String = "") As Boolean
        Dim mySQL As String = "insert into 調log情報 (id, nendo1, nendo2, hnm, 業務, 動作内容, 日付, 時間, 削除flg) "
        mySQL += "VALUES('" & Replace(pId, "'", "''") & "','" & Replace(pNendo1, "'", "''") & "','" & Replace(pNendo2, "'", "''") & "','" & Replace(pHnam, "'", "''") & "','" & Replace(pGyomu, "'", "''") & "','" & Replace(pExp, "'", "''") & "','"
        mySQL += Now.ToString("yyyy/MM/dd") & "','" & Now.ToString("HH:mm:ss") & "','" & Replace(pDel, "'", "''") & "');"
        Try
            pdb.ExecuteSql(mySQL, -1)
        Catch thr As Exception
            Throw New Exception(System.Reflection.MethodBase.GetCurrentMethod().Name & thr.Message, thr)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deletes the GNERR rows whose ERRCD equals ''. Rows with a NULL ERRCD fail the = test in SQL
    ''' and are kept.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        Dim myDB As New OdbcDbIf
        Dim ret As Boolean = False

        Dim mySQL As String = "  Delete From GNERR as tb1 "
        mySQL += " where tb1.ERRCD = '' "
        Try
            myDB.Connect("kokuho", "kokuho", "kokuho", -1)

            myDB.ExecuteSql(mySQL, -1)

            myDB.Disconnect()
            ret = True
        Catch thr As Exception
            Throw New Exception("ERRCD削 " & thr.Message, thr)
        Finally
            myDB.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Wraps pItem in sum(...), so the result is a total over all matching rows. For example, pItem
    ''' "amt" with pCond "TCD = 7" runs SELECT sum(amt) as item FROM t Where TCD = 7;.
    ''' </summary>
    Public Function Refer3(pTable As String, pItem As String,
                          Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Refer3 = 0
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim myDB As New OdbcDbIf
        Dim mySQL As String = ""
        Dim wDt As New DataTable

        pItem = "sum(" & pItem & ") as item"

        mySQL = "SELECT " & pItem & " FROM " & pTable

        '   条件がある場合
        If pCond <> "" Then
            mySQL = mySQL & " Where " & pCond
        End If
        mySQL = mySQL & ";"

        Try
            If pDsn = "" Then
                myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            Else
                myDB.Connect(pDsn, "kokuho", "kokuho", -1)
            End If

            dr = myDB.ExecuteSql2(mySQL, -1)

            ' An aggregate query without GROUP BY returns one row even when nothing matches; SUM
            ' is then NULL, and the result stays 0.
            If dr.HasRows Then
                dr.Read()
                If Not dr.IsDBNull(0) Then Refer3 = dr(0)
            End If

        Catch thr As Exception
            Throw New Exception("Refer3 " & thr.Message, thr)
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            myDB.Disconnect()
            myDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' pRound 1 truncates toward zero, 2 rounds away from zero, and any other value rounds half
    ''' away from zero. For example, Round(1.2345, 2, 1) gives Floor(123.45)/100 = 1.23,
    ''' Round(-1.2345, 2, 1) gives Ceiling(-123.45)/100 = -1.23, and Round(1.231, 2, 2) gives 1.24.
    ''' </summary>
    Public Function Round(pValue As Decimal, pDigits As Integer, Optional pRound As Integer = 0) As Decimal
        Round = 0
        ' Math.Pow returns a Double that is converted to Decimal. A negative pDigits gives 0.1,
        ' 0.01 and so on, which lets modes 1 and 2 round to tens or hundreds.
        Dim wkp10 As Decimal = System.Math.Pow(10, pDigits)
        Select Case pRound
            Case 1
                If pValue > 0 Then
                    Round = System.Math.Floor(pValue * wkp10) / wkp10
                Else
                    Round = System.Math.Ceiling(pValue * wkp10) / wkp10
                End If
            Case 2
                If pValue > 0 Then
                    Round = System.Math.Ceiling(pValue * wkp10) / wkp10
                Else
                    Round = System.Math.Floor(pValue * wkp10) / wkp10
                End If
            Case Else
                'ROUND(数値, 桁数)
                '数値を四捨五入します。
                Round = Math.Round(pValue, pDigits, MidpointRounding.AwayFromZero)
        End Select
    End Function

    ''' <summary>
    ''' Tries up to 10 times, 100 ms apart (about one second in all), to open the file for appending
    ''' in the system default encoding. On success the caller owns StrWrt and must close it; on
    ''' failure StrWrt is left as it was and False is returned.
    ''' </summary>
    Public Function LogFileOpen(FilePath As String, ByRef StrWrt As StreamWriter) As Boolean
        Dim retry_cnt As Integer = 0
        While retry_cnt < 10
            Try
                StrWrt = New StreamWriter(FilePath, True, Encoding.Default)
                Return True
            Catch exc As Exception
                Thread.Sleep(100)
                retry_cnt += 1
            End Try
        End While

        Return False
    End Function

    Public Function LogWrite(pMess As String) As Boolean
        ' A missing LogPath key gives Nothing, which VB's = treats as equal to "", so logging is
        ' simply switched off and True is returned.
        Dim parentPath As String = ConfigurationManager.AppSettings("LogPath")
        If parentPath = "" Then
            Return True
        End If
        parentPath += "/"
        ' 出力するファイル名決定
        Dim dt As DateTime = DateTime.Now
        ' One file per day. With LogPath C:\log, the path becomes C:\log/\KL-yyyyMMdd.log, and
        ' Windows accepts the mixed separators.
        Dim LogFile As String = "\KL-" & dt.ToString("yyyyMMdd") & ".log"
        Dim Message As String = ""
        ' --- log出力実施 ---
        Dim sw As StreamWriter = Nothing
        Message = dt.ToString("yyyy/MM/dd HH:mm:ss") & " " & pMess
        ' パスを指定してファイルを開く
        If False = LogFileOpen(parentPath & LogFile, sw) Then
            Return True
        End If
        ' 書き込み
        Try
            sw.WriteLine(Message)
        Catch exc As Exception
        Finally
            ' ストリームを閉じる
            sw.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Shortens pStr so that its Shift_JIS encoding fits in pLen bytes. A pLen below 1, an empty
    ''' string, or text already short enough is returned unchanged.
    ''' </summary>
    Public Function StrCut(pStr As String, pLen As Integer) As String
        Dim sjisEnc As Encoding = Encoding.GetEncoding("Shift_JIS")
        'Shift-JISに変換したときの長さを取得する
        Dim iLen As Integer = sjisEnc.GetByteCount(pStr)
        If pLen < 1 Or pStr.Length < 1 Then
            Return pStr
        ElseIf iLen <= pLen Then
            Return pStr
        End If
        Dim mySt As String
        Dim sjisBytes As Byte() = sjisEnc.GetBytes(pStr)
        ' Cutting at a byte count can split a double-byte character. If the decoded text then ends
        ' in a null or '・', that ending is taken as a split character and one more byte is
        ' dropped. For example, if "あい" cut at 3 bytes decodes with a trailing '・', the cut at 2
        ' bytes gives "あ".
        mySt = sjisEnc.GetString(sjisBytes, 0, pLen)
        If mySt.EndsWith(vbNullChar) Or mySt.EndsWith("・") Then
            mySt = sjisEnc.GetString(sjisBytes, 0, pLen - 1)
        End If
        Return mySt
    End Function

    ''' <summary>
    ''' Maps the full code to a caption. Codes 8, 9, 15–19 and 45, and every code not listed, give
    ''' "". The caption for 43 starts with a space, which callers comparing or trimming text must
    ''' allow for.
    ''' </summary>
    Public Function 区分名表示1(pCd As Integer) As String
        区分名表示1 = ""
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

    Public Function 区分名表示2(pCd As Integer) As String
        区分名表示2 = ""
        ' Only the tens digit counts. For example, 47 formats as "47" and gives "4", while 5
        ' formats as "05" and gives "0". Digits 3 and 5–9 give "", and a negative code formats
        ' with a leading "-", which also gives "".
        Dim wKbn As String = Left(Format(pCd, "00"), 1)
        Select Case wKbn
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

    Public Function 区分名表示3(pCd As Integer) As String
        区分名表示3 = ""
        ' Looks up the full code: 0–7 and 41–47 except 45 have captions, and every other code
        ' gives "".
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

    Public Function 区分名表示4(pCd As Integer) As String
        区分名表示4 = ""
        Dim wKbn As String = ""
        ' Only the ones digit counts, so 3, 13 and 43 all map to the ①-c caption. Digits 0 and 5–9
        ' give "".
        Dim wCd As String = Right(Format(pCd, "00"), 1)
        ' Zero is handled before the digit test, although its digit "0" would give "" through Case
        ' Else anyway.
        If pCd = 0 Then
            wKbn = ""
            Return wKbn
        End If

        Select Case wCd
            Case "1"
                wKbn = "別紙様式１－①－ａ"
            Case "2"
                wKbn = "別紙様式１－①－ｂ"
            Case "3"
                wKbn = "別紙様式１－①－ｃ"
            Case "4"
                wKbn = "別紙様式１－①－ｄ"
            Case "5"
                wKbn = ""
            Case "6"
                wKbn = ""
            Case "7"
                wKbn = ""
            Case Else
                wKbn = ""
        End Select
        区分名表示4 = wKbn
    End Function

    Public Function 区分名表示4_2(pCd As Integer) As String
        区分名表示4_2 = ""
        Dim wKbn As String = ""
        ' Same ones-digit rule as 区分名表示4, but with the ② set of captions.
        Dim wCd As String = Right(Format(pCd, "00"), 1)
        If pCd = 0 Then
            wKbn = ""
            Return wKbn
        End If

        Select Case wCd
            Case "1"
                wKbn = "別紙様式１－②－ａ"
            Case "2"
                wKbn = "別紙様式１－②－ｂ"
            Case "3"
                wKbn = "別紙様式１－②－ｃ"
            Case "4"
                wKbn = "別紙様式１－②－ｄ"
            Case "5"
                wKbn = ""
            Case "6"
                wKbn = ""
            Case "7"
                wKbn = ""
            Case Else
                wKbn = ""
        End Select
        区分名表示4_2 = wKbn
    End Function

    Public Function 区分名表示5(pCd As Integer) As String
        区分名表示5 = ""
        Dim wKbn As String = ""
        Dim wCd As String = Right(Format(pCd, "00"), 1)
        ' Only codes ending in 1 get a formula caption: 11 and 21 get the first formula, and every
        ' other code ending in 1 (1, 31, 41 …) gets the second.
        If wCd <> "1" Then
            wKbn = ""
            Return wKbn
        End If

        Select Case pCd
            Case 11, 21
                wKbn = "＜一般分＝全体－（７０歳以上一般分＋７０歳以上一定以上所得者分＋３歳未満分）＞"
            Case Else
                wKbn = "＜一般分＝全体－（７０歳以上一般分＋７０歳以上現役並み所得者分＋未就学児分）＞"
        End Select
        区分名表示5 = wKbn
    End Function

    Public Function 区分名表示6(pCd As Integer) As String
        区分名表示6 = ""
        ' Only the ones digit counts, so 0, 10 and 40 all give the 全体 caption, and digits 6–9 give
        ' "".
        Dim wCd As String = Right(Format(pCd, "00"), 1)
        Select Case wCd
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

    ''' <summary>
    ''' Rebuilds UPLOAD一覧 from the files directly inside the UpPath folder. All rows are deleted,
    ''' then one row is inserted per file with its name and last-write date and time, 0 for TCD and
    ''' HCD, and '' for every other column.
    ''' </summary>
    Public Function FILE_LIST() As Boolean
        Dim myDB As New OdbcDbIf
        Dim wSql As String = ""
        Dim fOpen As Boolean = False
        FILE_LIST = False

        Try
            Dim uppath As String = ConfigurationManager.AppSettings("UpPath")
            If uppath = "" Then
                ' This exception is thrown inside the Try, so callers see it wrapped as "FILE_LIST
                ' アップロードフォルダ取得エラー".
                Throw New Exception("アップロードフォルダ取得エラー ", New Exception)
            End If

            myDB.Connect("kokuho", "kokuho", "kokuho", -1)
            fOpen = True

            wSql = ""
            ' The delete runs before the folder is read, so if enumeration or any insert fails
            ' afterwards, the table is left empty or only partly filled.
            wSql += "DELETE FROM UPLOAD一覧"
            myDB.ExecuteSql5(wSql, -1)

            Dim di As New System.IO.DirectoryInfo(uppath)

            '列挙
            Dim fileInfos = di.EnumerateFiles("*.*", System.IO.SearchOption.TopDirectoryOnly)

            Dim fileInfo As System.IO.FileInfo
            For Each fileInfo In fileInfos
                wSql = ""
                wSql += "INSERT INTO UPLOAD一覧"
                wSql += "("
                wSql += "FILENAME"
                wSql += ",FILEDATE"
                wSql += ",FILETIME"
                wSql += ",TCD"
                wSql += ",TNM"
                wSql += ",HCD"
                wSql += ",HNM"
                wSql += ",TUKI"
                wSql += ",NENDO"
                wSql += ",KLGET"
                wSql += ",KLNEN"
                wSql += ",KLHEN"
                wSql += ",KLJIS"
                wSql += ",CHKIB"
                wSql += ",CHJIG"
                wSql += ",CHHEN"
                wSql += ",REMARKS"
                wSql += ",ELNORIX"
                wSql += ",TELVENIA"
                wSql += ") VALUES("
                wSql += "'" & Replace(fileInfo.Name, "'", "''") & "'"
                ' The file's local last-write time is stored as separate date and time text, with
                ' the culture's date separator in place of "/".
                wSql += ",'" & fileInfo.LastWriteTime.ToString("yyyy/MM/dd") & "'"
                wSql += ",'" & fileInfo.LastWriteTime.ToString("HH:mm:ss") & "'"
                wSql += ",0"
                wSql += ",''"
                wSql += ",0"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ",''"
                wSql += ")"
                myDB.ExecuteSql5(wSql, -1)
            Next
            '   戻り
            FILE_LIST = True
        Catch everr As Exception
            Throw New Exception("FILE_LIST " & everr.Message, everr)
        Finally
            ' fOpen keeps Disconnect from running when UpPath was missing or Connect failed before
            ' the connection was marked open.
            If fOpen Then
                myDB.Disconnect()
                fOpen = False
            End If
        End Try
    End Function

End Class
