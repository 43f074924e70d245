''' <summary>
''' Runs completeness checks on two form tables for one year and one prefecture, collects the
''' results in the string work array CHERRW, and writes each recorded check as a row of the CHERR
''' table, taking its level and descriptions from ERRMAST. It also provides shared helpers used by
''' the checks and their callers: date arithmetic, era conversion through the GENGO table,
''' single-value lookups, existence tests and loading of the insurer master into an array. Open must
''' run first, because it creates dbj, and every query goes through dbj. The expected order is: set
''' gﾈﾝﾄﾞ and the prefecture and insurer numbers, reset the work area with ERRW削 or ERRW削2, then
''' call FPD_OUT, and finally Close. FPD_OUT appends one CHERRW column per source record through
''' 未02CHK and 未07CHK, then hands the whole array to ERR作. OUTCNT, CHERRW, errmast and INIT_FLG
''' carry state from one call to the next, so the order of calls matters.
''' </summary>
Public Class ClsCheck
    ''' <summary>
    ''' Late-bound connection object, assigned only in Open as OdbcDbIf or OdbcDbIf2. Every query
    ''' method calls ExecuteSql, ExecuteSql2, ExecuteSql5 or GetSchema on it, so calling any of them
    ''' before Open fails on a null reference.
    ''' </summary>
    Public dbj
    ''' <summary>
    ''' Read by both Open overloads to choose OdbcDbIf2 (True) or OdbcDbIf (False), and by Close to
    ''' skip Dispose when True. It must therefore be set before Open and left unchanged until Close.
    ''' </summary>
    Public gBack As Boolean = False
    ''' <summary>
    ''' Index of the last filled column in CHERRW. ERRW削 and ERRW削2 set it to -1, so the first
    ''' appended record lands in column 0. If it starts from its initial 0 instead, the first record
    ''' goes to column 1 and column 0 stays Nothing, which makes ERR作 return without inserting
    ''' anything.
    ''' </summary>
    Public OUTCNT As Integer = 0
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    ''' <summary>
    ''' Concatenated into SQL in SELSET, 未02CHK and 未07CHK through the default Date-to-String
    ''' conversion, but formatted explicitly as yyyy/MM/dd in ERR作. Both forms must therefore match
    ''' how 年度 and NENDO are stored.
    ''' </summary>
    Public gﾈﾝﾄﾞ As Date = Nothing
    Public gﾈﾝｹﾞﾂ As Date = Nothing
    Public gdiv As Integer = 0
    Private gchkkey As String = ""
    Private ConFlg As Boolean = False
    ''' <summary>
    ''' In-memory copy of the ERRMAST rows for gﾈﾝﾄﾞ. ERR作 uses it to look up level and descriptions
    ''' by errcd without a query per check.
    ''' </summary>
    Private errmast As New DataTable("errmast")
    ''' <summary>
    ''' Set on the first ERR作 call of either overload; after that errmast is never reloaded, even if
    ''' gﾈﾝﾄﾞ changes on the same instance.
    ''' </summary>
    Private INIT_FLG As Boolean = False
    ''' <summary>
    ''' Check results, one column per source record, grown by ReDim Preserve to rows 0..400. Rows
    ''' 0-4 hold year, prefecture number, insurer number, KBN and form name. Rows 4+n, 88+n, 172+n
    ''' and 256+n hold the nth check's error code, left side, right side and ○/× result.
    ''' </summary>
    Public CHERRW(,) As String = Nothing
    ''' <summary>
    ''' Filled by 保険者マスタ_READ with 21 field rows and one column per insurer, indexed directly by the
    ''' HCD value (0..1000).
    ''' </summary>
    Public 保険者マスタ(,) As String = Nothing
    Public JISCNT As Integer = 0
    ''' <summary>
    ''' Layout table written by WORK_SET. For each described table, row r holds the name in column 0
    ''' and comma-separated field names, type letters and two further number lists in columns 1-4,
    ''' matched to the names by position.
    ''' </summary>
    Private FDWFLD(20, 5)
    ''' <summary>
    ''' 日付演算
    ''' </summary>
    ''' <param name="pDate">基点とする日付（西暦）</param>
    ''' <param name="KAZU">基点日とから前後する数</param>
    ''' <param name="pYM">Y:年単位 M:月単位 D:日単位</param>
    ''' <returns>算出後日付（西暦・yyyy/MM/dd）</returns>
    Public Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        ' The input is returned unchanged when it is empty; otherwise the result is always
        ' re-rendered as yyyy/MM/dd.
        Dim pRet As String = pDate
        Try
            If pDate = "" Then
                Return pRet
            End If
            ' Any 8-character input is treated as compact yyyyMMdd, so "20240315" becomes
            ' "2024/03/15" before parsing; other lengths go straight to Date.Parse.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim DT As Date = Date.Parse(pDate)
            ' Only "Y", "M" and "D" shift the date; any other unit returns the parsed date
            ' reformatted but unmoved. AddMonths clamps to the month end, so 2024/01/31 plus "1"
            ' month gives 2024/02/29.
            If pYM = "Y" Then
                ' CInt throws on a non-numeric KAZU; the Catch below rethrows it with the function
                ' name prefixed.
                DT = DT.AddYears(CInt(KAZU))
            End If
            If pYM = "M" Then
                DT = DT.AddMonths(CInt(KAZU))
            End If
            If pYM = "D" Then
                DT = DT.AddDays(CInt(KAZU))
            End If
            pRet = DT.ToString("yyyy/MM/dd")
            Return pRet
        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' 和暦取得
    ''' </summary>
    Public Function GetWareki(pDate) As String
        ' Returns "  <era> <yy>" for a date, or an empty string when pDate is DBNull or no GENGO
        ' row covers the date.
        Dim wStr As String = ""
        Dim wGengo As String = ""
        Dim wNengo As String = ""
        If IsDBNull(pDate) = True Then
            Return ""
        End If
        ' Normalising to yyyyMMdd lets the date be compared as quoted text against SDATE and
        ' EDATE. That range test is only correct while those columns keep the same 8-digit form.
        Dim wName As String = Date.Parse(pDate).ToString("yyyyMMdd")
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & wName & "' AND EDATE >= '" & wName & "';"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                ' Only the first matching era row is used if the ranges overlap.
                myReader.Read()
                wGengo = myReader("GENGO")
                wNengo = myReader("SDATE")
                wNengo = wNengo.Substring(0, 4)
                ' The era year is the calendar year minus the era's start year plus one, padded to
                ' two digits. For example, a 2021 date in an era whose SDATE begins with 2019
                ' gives 2021 - 2019 + 1 = "03".
                wNengo = (Integer.Parse(wName.Substring(0, 4)) - Integer.Parse(wNengo) + 1).ToString("00")
                wStr = "  " & wGengo & " " & wNengo
            End If
            ' Disposed here on success; the Finally block checks for Nothing and disposes again,
            ' so both the normal and the exception path release the reader.
            myReader.Dispose()
            Return wStr
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Like GetWareki but appends the two-digit month. Year and month are cut directly from pDate
    ''' at positions 0-3 and 5-6, so pDate must be separator-delimited, such as "2024/03/15" giving
    ''' month "03".
    ''' </summary>
    Public Function GetWarekiYM(pDate As String) As String
        Dim wStr As String = ""
        Dim wGengo As String = ""
        Dim wNengo As String = ""
        Dim wName As String = Date.Parse(pDate).ToString("yyyyMMdd")
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & wName & "' AND EDATE >= '" & wName & "';"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                myReader.Read()
                wGengo = myReader("GENGO")
                wNengo = myReader("SDATE")
                wNengo = wNengo.Substring(0, 4)
                wNengo = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNengo) + 1).ToString("00")
                ' The month follows the era year with no separator, for example "  <era> 0603".
                wStr = "  " & wGengo & " " & wNengo & pDate.Substring(5, 2)
            End If
            Return wStr
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            myReader.Dispose()
            myReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Formats a date in the era calendar using a pattern. FMT is upper-cased first, then JJ is
    ''' replaced by the two-digit era year, MM by the month and DD by the day, all taken from the
    ''' normalised yyyyMMdd value.
    ''' </summary>
    Public Function GetWareki2(pDate As String, FMT As String) As String
        Dim wStr As String = ""
        Dim wGengo As String = ""
        Dim wNengo As String = ""
        Dim wName As String = ""
        Dim wFMT As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        wName = Date.Parse(pDate).ToString("yyyyMMdd")
        wFMT = FMT.ToUpper
        strSQL = "Select * FROM GENGO Where SDATE <= '" & wName & "' AND EDATE >= '" & wName & "';"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                myReader.Read()
                wGengo = myReader("GENGO")
                wNengo = myReader("SDATE")
                wNengo = wNengo.Substring(0, 4)
                ' Holds the era year as text. It is later turned back into a number with Val so it
                ' can be padded: for a 2024/03/05 date in an era starting in 2019, "JJ.MM.DD"
                ' becomes "06.03.05".
                wNengo = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNengo) + 1)
                wStr = wFMT
                wStr = wStr.Replace("gg", wGengo)
                wStr = wStr.Replace("JJ", Val(wNengo).ToString("00"))
                wStr = wStr.Replace("MM", wName.Substring(4, 2))
                wStr = wStr.Replace("DD", wName.Substring(6, 2))
            End If
            ' An empty string is returned when no era covers the date, whatever pattern was given.
            Return wStr
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            myReader.Dispose()
            myReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Maps a name to one of the two shared arrays; any other name yields a new plain Object rather
    ''' than Nothing.
    ''' </summary>
    Private Function OBJ_SET(CNAME As String) As Object

        OBJ_SET = New Object

        Select Case CNAME
            Case "CHERRW"
                OBJ_SET = CHERRW
            Case "保険者マスタ"
                OBJ_SET = 保険者マスタ
        End Select
    End Function
    ''' <summary>
    ''' Runs "SELECT pItem FROM pTable [Where pCond]" and returns the first row's value as a string.
    ''' It decides whether the item is numeric so that a NULL value or an empty result becomes "0"
    ''' for numbers and "" for text.
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String, Optional pCond As String = "") As String
        Dim pRet As String = ""
        Dim ItemE As Boolean = False
        Dim KEYCOL1 As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim myTable As New DataTable
        Dim ItemType As String
        Dim ItemNum As Boolean = False
        '項目名に演算記号が入っていたら
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            ItemE = True
            ItemNum = True
            pItem &= " As item"
        End If
        SQLSTR = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then SQLSTR &= " Where " & pCond
        SQLSTR &= ";"
        Try
            ' For a plain column, the type is looked up in the table's schema; table and item
            ' names are matched in lower case. If the column is not found there, ItemNum stays
            ' False and the value is treated as text.
            If ItemE = False Then
                myTable = dbj.GetSchema(pTable.ToLower)
                For i As Integer = 0 To myTable.Rows.Count - 1
                    If myTable.Rows(i).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        ItemType = myTable.Rows(i).Item("TYPE_NAME")
                        ' Any type name containing char, date or time (which also covers varchar
                        ' and timestamp) counts as text; every other type found counts as numeric.
                        If ItemType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or ItemType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or ItemType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or ItemType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or ItemType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            ItemNum = False
                            Exit For
                        End If
                        ItemNum = True
                        Exit For
                    End If
                Next
            End If
            myReader = dbj.ExecuteSql2(SQLSTR)
            If myReader.HasRows = True Then
                myReader.Read()
                If ItemE = True Then
                    pRet = GetValue(myReader, "item", ItemNum)
                Else
                    pRet = GetValue(myReader, pItem, ItemNum)
                End If
            Else
                ' No matching row gives the same empty value GetValue gives for NULL: "0" for
                ' numeric items and "" for text.
                If ItemNum = True Then
                    pRet = "0"
                Else
                    pRet = ""
                End If
            End If
        Catch ex As Exception
            ' The wrapping exception carries only the function name; the database message stays in
            ' InnerException.
            Throw New Exception("Refer", ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try

        Return pRet
    End Function
    ''' <summary>
    ''' Returns the first column of the first row as Decimal, or 0 when there are no rows. Unlike
    ''' Refer, no schema lookup is done, and the expression alias does not change which column is
    ''' read.
    ''' </summary>
    Public Function Refer2(pTable As String, pItem As String, Optional pCond As String = "") As Decimal
        Dim pRet As Decimal = 0
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim myTable As New DataTable
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            pItem &= " As item"
        End If
        SQLSTR = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then SQLSTR &= " Where " & pCond
        SQLSTR &= ";"
        Try
            myReader = dbj.ExecuteSql2(SQLSTR)
            If myReader.HasRows = True Then
                myReader.Read()
                ' The value goes through an implicit conversion to Decimal, so a NULL or
                ' non-numeric value throws and is rethrown with the function name.
                pRet = myReader(0)
            End If
            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

        Return pRet
    End Function

    ''' <summary>
    ''' Reads one column by name from the reader's current row. DBNull becomes "0" when pNum is True
    ''' and "" otherwise; any other value is returned through ToString.
    ''' </summary>
    Public Function GetValue(myReader As Odbc.OdbcDataReader, strName As String, pNum As Boolean) As String
        Dim retStr As String = ""
        Dim iPos As Integer = 0
        iPos = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(iPos) Then
            If pNum Then
                retStr = "0"
            Else
                retStr = ""
            End If
        Else
            retStr = myReader.GetValue(iPos).ToString()
        End If
        Return retStr
    End Function

    ''' <summary>
    ''' Strips trailing commas by scanning backwards from the end. "a,b,," gives "a,b" and "" gives
    ''' "". A string made only of commas keeps its first character, because the loop stops with KETA
    ''' at 1.
    ''' </summary>
    Private Function CNM_CUT(inSTR As String) As String
        Dim iCnt As Integer = 0
        Dim KETA As Integer = inSTR.Length
        Dim pchr As String
        iCnt = inSTR.Length
        While iCnt >= 1
            KETA = iCnt
            pchr = Mid(inSTR, iCnt, 1)
            If pchr <> "," Then
                Exit While
            End If
            iCnt = iCnt - 1
        End While
        Return Mid(inSTR, 1, KETA)
    End Function

    ''' <summary>
    ''' Existence test in which pKbn chooses the meaning. 1 returns True when a row matches; any
    ''' other value returns True only when no row matches. This overload quotes pData as text: (1,
    ''' "123", "T", "HCD") runs "SELECT HCD FROM T Where HCD= '123';".
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim pRet As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & pData & "'"
        If pCond <> "" Then SQLSTR &= " AND " & pCond
        SQLSTR &= ";"
        Try
            myReader = dbj.ExecuteSql2(SQLSTR)
            If myReader.HasRows = True Then
                myReader.Read()
                If pKbn = 1 Then
                    pRet = True
                Else
                    pRet = False
                End If
            Else
                If pKbn = 1 Then
                    pRet = False
                Else
                    pRet = True
                End If
            End If
            Return pRet
        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            myReader.Dispose()
            myReader = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as the string overload, but pData is embedded unquoted as a number.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As Long, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim pRet As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then SQLSTR &= " AND " & pCond
        SQLSTR &= ";"
        Try
            myReader = dbj.ExecuteSql2(SQLSTR)
            If myReader.HasRows = True Then
                myReader.Read()
                If pKbn = 1 Then
                    pRet = True
                Else
                    pRet = False
                End If
            Else
                If pKbn = 1 Then
                    pRet = False
                Else
                    pRet = True
                End If
            End If
            Return pRet
        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            myReader.Dispose()
            myReader = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as the Long overload, with a Decimal embedded unquoted through default string
    ''' conversion.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As Decimal, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim pRet As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then SQLSTR &= " AND " & pCond
        SQLSTR &= ";"
        Try
            myReader = dbj.ExecuteSql2(SQLSTR)
            If myReader.HasRows = True Then
                myReader.Read()
                If pKbn = 1 Then
                    pRet = True
                Else
                    pRet = False
                End If
            Else
                If pKbn = 1 Then
                    pRet = False
                Else
                    pRet = True
                End If
            End If
            Return pRet
        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            myReader.Dispose()
            myReader = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears SEL on every insurer master row. It returns True only when ExecuteSql5's result,
    ''' converted to Long, is positive, so an empty table gives False.
    ''' </summary>
    Public Function 選択解除() As Boolean
        Dim strSQL As String = ""
        Dim pRet As Boolean = False
        Try
            strSQL = ""
            strSQL &= "UPDATE 保険者マスタ"
            strSQL &= " SET SEL = 0"
            If CLng(dbj.ExecuteSql5(strSQL)) > 0 Then
                pRet = True
            End If
        Catch ex As Exception
            Throw New Exception("選択解除エラー " & ex.Message, ex)
        Finally

        End Try
        Return pRet

    End Function
    ''' <summary>
    ''' 保険者マスタ取得
    ''' </summary>
    ''' <returns>取得成否</returns>
    Public Function 保険者マスタ_READ() As Boolean
        ' ReDim discards any earlier contents. Each column index is the row's HCD, so an HCD
        ' outside 0..1000 throws, and two rows with the same HCD leave only the later one. Row 0
        ' is TCD padded to 2 digits and row 1 is HCD padded to 3, so HCD 7 fills column 7 with
        ' "007". Rows 2, 3, 5, 8-10 and 12-14 are filled with constant placeholders, stored as "0"
        ' or "".
        ReDim 保険者マスタ(20, 1000)
        Dim strSQL As String = ""
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim iCNT As Integer = 0
        Dim pRet As Boolean = False
        Try
            strSQL = "SELECT * FROM 保険者マスタ"
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                While myReader.Read
                    iCNT = myReader("HCD")
                    保険者マスタ(0, iCNT) = Decimal.Parse(myReader("TCD")).ToString("00")
                    保険者マスタ(1, iCNT) = Decimal.Parse(myReader("HCD")).ToString("000")
                    保険者マスタ(2, iCNT) = 0
                    保険者マスタ(3, iCNT) = 0
                    保険者マスタ(4, iCNT) = myReader("DIV")
                    保険者マスタ(5, iCNT) = 0
                    保険者マスタ(6, iCNT) = myReader("TNM")
                    保険者マスタ(7, iCNT) = myReader("HNM")
                    保険者マスタ(8, iCNT) = ""
                    保険者マスタ(9, iCNT) = ""
                    保険者マスタ(10, iCNT) = ""
                    保険者マスタ(11, iCNT) = myReader("SEL")
                    保険者マスタ(12, iCNT) = 0
                    保険者マスタ(13, iCNT) = 0
                    保険者マスタ(14, iCNT) = 0
                    ' A NULL OLDHCD or NEWHCD leaves that cell as Nothing instead of an empty
                    ' string.
                    If IsDBNull(myReader("OLDHCD")) = False Then
                        保険者マスタ(15, iCNT) = myReader("OLDHCD")
                    End If
                    If IsDBNull(myReader("NEWHCD")) = False Then
                        保険者マスタ(16, iCNT) = myReader("NEWHCD")
                    End If
                End While

            End If
            ' True is returned even when the table is empty; failures surface only as exceptions.
            pRet = True
            Return pRet
        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If

        End Try
    End Function
    ''' <summary>
    ''' Performs no work and always reports success.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        Return True

    End Function
    ''' <summary>
    ''' Creates the connection object chosen by gBack and connects with its default settings. On
    ''' failure it throws rather than returning False.
    ''' </summary>
    Public Function Open() As Boolean

        If gBack = True Then
            dbj = New OdbcDbIf2
        Else
            dbj = New OdbcDbIf
        End If

        Dim pRet As Boolean = False
        Try

            dbj.Connect()
            ConFlg = True
            pRet = True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return pRet

    End Function
    ''' <summary>
    ''' Same as Open(), but passes the given DSN to Connect.
    ''' </summary>
    Public Function Open(pDsn As String) As Boolean

        If gBack = True Then
            dbj = New OdbcDbIf2
        Else
            dbj = New OdbcDbIf
        End If

        Dim pRet As Boolean = False
        Try
            dbj.Connect(pDsn)
            ConFlg = True
            pRet = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return pRet

    End Function
    ''' <summary>
    ''' Disconnects, and disposes the connection object only when gBack is False. ConFlg is cleared
    ''' only if both steps succeed.
    ''' </summary>
    Public Function Close() As Boolean

        Dim pRet As Boolean = False
        Try
            dbj.Disconnect()
            If gBack = False Then dbj.Dispose()
            ConFlg = False
            pRet = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try
        Return pRet

    End Function
    ''' <summary>
    ''' Deletes every CHERR row, then resets OUTCNT to -1 and drops CHERRW, so the next check run
    ''' starts appending at column 0.
    ''' </summary>
    Public Function ERRW削() As Boolean
        Dim pRet As Boolean = False
        Dim strSQL As String = ""
        Try
            strSQL = "Delete From CHERR "
            dbj.ExecuteSql(strSQL)
            OUTCNT = -1
            CHERRW = Nothing
            pRet = True
        Catch ex As Exception
            Throw New Exception("ERRW削 " & ex.Message, ex)
        End Try
        Return pRet
    End Function
    ''' <summary>
    ''' Resets the work array like ERRW削 but leaves the CHERR table untouched, so new inserts add to
    ''' rows already written.
    ''' </summary>
    Public Function ERRW削2() As Boolean
        Dim pRet As Boolean = False

        Try
            OUTCNT = -1
            CHERRW = Nothing
            pRet = True
        Catch ex As Exception
            Throw New Exception("ERRW削2 " & ex.Message, ex)
        End Try
        Return pRet
    End Function


    ''' <summary>
    ''' Writes CHERRW to CHERR. On the first call it loads the ERRMAST rows for gﾈﾝﾄﾞ into errmast.
    ''' It then inserts one CHERR row for each non-empty error-code cell, joined with that code's
    ''' master level and descriptions.
    ''' </summary>
    Public Function ERR作(ERMST As DataTable) As Boolean
        Dim pRet As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim rec As DataRow
        Try
            If INIT_FLG = False Then
                INIT_FLG = True
                errmast.Columns.Add("年度", GetType(Date))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))
                strSQL = ""
                strSQL &= "SELECT * FROM ERRMAST"
                strSQL &= " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"
                myReader = dbj.ExecuteSql2(strSQL)
                If myReader.HasRows = True Then
                    While (myReader.Read() = True)
                        rec = errmast.NewRow()
                        rec("年度") = myReader("年度")
                        rec("errcd") = myReader("errcd")
                        rec("level") = myReader("level")
                        rec("対象項目") = myReader("対象項目")
                        rec("ﾁｪｯｸ内容") = myReader("ﾁｪｯｸ内容")
                        errmast.Rows.Add(rec)
                    End While
                End If
                errmast.AcceptChanges()
                myReader.Dispose()
                myReader = Nothing
            End If
            ' With no work array, or nothing in column 0, nothing is inserted and False is
            ' returned.
            If CHERRW Is Nothing Then Return pRet
            If CHERRW(0, 0) Is Nothing Then Return pRet
            ' The second dimension has OUTCNT + 1 columns, one per checked source record.
            For i As Integer = 0 To CHERRW.GetLength(1) - 1
                ' Only slots 1..80 are scanned. Slot j's code is in row 4+j, and its left side,
                ' right side and ○/× result are in rows 88+j, 172+j and 256+j. For j = 1 those are
                ' rows 5, 89, 173 and 257, as written by 未02CHK.
                For j As Integer = 1 To 80
                    If CHERRW(4 + j, i) Is Nothing = False Then
                        If CHERRW(4 + j, i) <> "" Then
                            ' An error code missing from errmast leaves the level and descriptions
                            ' empty; the row is still inserted.
                            Dim rows = errmast.Select("errcd='" & CHERRW(4 + j, i) & "'")
                            Dim wNendo As String = ""
                            Dim wERRCD As String = ""
                            Dim wLevel As String = ""
                            Dim wMEI As String = ""
                            Dim wCHECK As String = ""
                            If rows Is Nothing = False Then
                                If rows.Length > 0 Then
                                    wNendo = rows(0)("年度")
                                    wERRCD = rows(0)("errcd")
                                    wLevel = rows(0)("level")
                                    wMEI = rows(0)("対象項目")
                                    wCHECK = rows(0)("ﾁｪｯｸ内容")
                                End If
                            End If
                            strSQL = ""
                            strSQL &= "INSERT INTO CHERR("
                            strSQL &= "NENDO"
                            strSQL &= ",TCD"
                            strSQL &= ",HCD"
                            strSQL &= ",KBN"
                            strSQL &= ",LEVEL"
                            strSQL &= ",様式"
                            strSQL &= ",ERRCD"
                            strSQL &= ",対象項目"
                            strSQL &= ",ﾁｪｯｸ内容"
                            strSQL &= ",左辺"
                            strSQL &= ",右辺"
                            strSQL &= ",正誤"
                            strSQL &= ") VALUES ("
                            ' NENDO is quoted text, while TCD, HCD and KBN from rows 1-3 are
                            ' inserted unquoted as numbers.
                            strSQL &= "'" & CHERRW(0, i) & "'"
                            strSQL &= "," & CHERRW(1, i)
                            strSQL &= "," & CHERRW(2, i)
                            strSQL &= "," & CHERRW(3, i)
                            ' An unknown error code has an empty level, which is written as SQL
                            ' NULL.
                            strSQL &= "," & If(wLevel = "", "NULL", wLevel)
                            strSQL &= ",'" & CHERRW(4, i) & "'"
                            strSQL &= ",'" & wERRCD & "'"
                            strSQL &= ",'" & wMEI & "'"
                            strSQL &= ",'" & wCHECK & "'"
                            strSQL &= ",'" & CHERRW(88 + j, i) & "'"
                            strSQL &= ",'" & CHERRW(172 + j, i) & "'"
                            strSQL &= ",'" & CHERRW(256 + j, i) & "'"
                            strSQL &= ")"
                            ' The insert runs through ExecuteSql2, and its returned object is not
                            ' kept.
                            dbj.ExecuteSql2(strSQL)
                        End If
                    End If
                Next
            Next

            pRet = True
            Return pRet
        Catch ex As Exception
            Throw New Exception("ERR作 " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same flow as the DataTable overload and shares the same INIT_FLG, so whichever overload runs
    ''' first loads errmast. FPD_OUT calls this overload with its selection flag as 回数.
    ''' </summary>
    Public Function ERR作(回数 As Integer) As Boolean
        Dim pRet As Boolean = False
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim rec As DataRow
        Try
            If INIT_FLG = False Then
                INIT_FLG = True
                errmast.Columns.Add("年度", GetType(Date))
                errmast.Columns.Add("errcd", GetType(String))
                errmast.Columns.Add("level", GetType(Integer))
                errmast.Columns.Add("対象項目", GetType(String))
                errmast.Columns.Add("ﾁｪｯｸ内容", GetType(String))
                strSQL = ""
                strSQL &= "SELECT * FROM ERRMAST"
                strSQL &= " WHERE 年度 = '" & gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") & "'"
                myReader = dbj.ExecuteSql2(strSQL)
                If myReader.HasRows = True Then
                    While (myReader.Read() = True)
                        rec = errmast.NewRow()
                        rec("年度") = myReader("年度")
                        rec("errcd") = myReader("errcd")
                        rec("level") = myReader("level")
                        rec("対象項目") = myReader("対象項目")
                        rec("ﾁｪｯｸ内容") = myReader("ﾁｪｯｸ内容")
                        errmast.Rows.Add(rec)
                    End While
                End If
                errmast.AcceptChanges()
                myReader.Dispose()
                myReader = Nothing
            End If
            If CHERRW Is Nothing Then Return pRet
            If CHERRW(0, 0) Is Nothing Then Return pRet
            For i As Integer = 0 To CHERRW.GetLength(1) - 1
                For j As Integer = 1 To 80
                    If CHERRW(4 + j, i) Is Nothing = False Then
                        If CHERRW(4 + j, i) <> "" Then
                            Dim rows = errmast.Select("errcd='" & CHERRW(4 + j, i) & "'")
                            Dim wNendo As String = ""
                            Dim wERRCD As String = ""
                            Dim wLevel As String = ""
                            Dim wMEI As String = ""
                            Dim wCHECK As String = ""
                            If rows Is Nothing = False Then
                                If rows.Length > 0 Then
                                    wNendo = rows(0)("年度")
                                    wERRCD = rows(0)("errcd")
                                    wLevel = rows(0)("level")
                                    wMEI = rows(0)("対象項目")
                                    wCHECK = rows(0)("ﾁｪｯｸ内容")
                                End If
                            End If
                            strSQL = ""
                            strSQL &= "INSERT INTO CHERR("
                            strSQL &= "NENDO"
                            strSQL &= ",TCD"
                            strSQL &= ",HCD"
                            strSQL &= ",KBN"
                            strSQL &= ",LEVEL"
                            strSQL &= ",様式"
                            strSQL &= ",ERRCD"
                            strSQL &= ",対象項目"
                            strSQL &= ",ﾁｪｯｸ内容"
                            strSQL &= ",左辺"
                            strSQL &= ",右辺"
                            strSQL &= ",正誤"
                            strSQL &= ") VALUES ("
                            strSQL &= "'" & CHERRW(0, i) & "'"
                            strSQL &= "," & CHERRW(1, i)
                            strSQL &= "," & CHERRW(2, i)
                            strSQL &= "," & CHERRW(3, i)
                            ' Here the level text is inserted as it is, without the NULL
                            ' substitution made by the other overload.
                            strSQL &= "," & wLevel
                            strSQL &= ",'" & CHERRW(4, i) & "'"
                            strSQL &= ",'" & wERRCD & "'"
                            strSQL &= ",'" & wMEI & "'"
                            strSQL &= ",'" & wCHECK & "'"
                            strSQL &= ",'" & CHERRW(88 + j, i) & "'"
                            strSQL &= ",'" & CHERRW(172 + j, i) & "'"
                            strSQL &= ",'" & CHERRW(256 + j, i) & "'"
                            strSQL &= ")"
                            dbj.ExecuteSql2(strSQL)
                        End If
                    End If
                Next
            Next

            pRet = True
            Return pRet
        Catch ex As Exception
            Throw New Exception("ERR作 " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the SEL flags in the insurer master. It first sets every SEL to 0, then sets SEL to
    ''' 1 for each TCD/HCD pair listed in 県集計保険者 for gﾈﾝﾄﾞ and the prefecture, with DIV 'M' and
    ''' 集計SEL01 = 1.
    ''' </summary>
    Public Function SELSET() As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim pRet As Boolean = False
        Try
            dbj.ExecuteSql("Update 保険者マスタ Set SEL=0;")
            strSQL = "Select"
            strSQL &= " TCD"
            strSQL &= ",HCD"
            strSQL &= " From 県集計保険者"
            strSQL &= " Where NENDO = '" & gﾈﾝﾄﾞ & "'"
            strSQL &= "  And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            strSQL &= "  And DIV = 'M'"
            strSQL &= "  And 集計SEL01 = 1"
            strSQL &= ";"
            myReader = dbj.ExecuteSql2(strSQL)
            ' One UPDATE is issued per reader row while the reader is still open.
            While myReader.Read()
                strSQL = "Update 保険者マスタ"
                strSQL &= " SET SEL = 1"
                strSQL &= " Where TCD = " & myReader("TCD")
                strSQL &= "   And HCD = " & myReader("HCD")
                strSQL &= ";"
                dbj.ExecuteSql(strSQL)
            End While
            pRet = True
        Catch ex As Exception
            Throw New Exception("SELSET " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
            End If
        End Try
        Return pRet
    End Function
    ''' <summary>
    ''' Fills layout rows 0 and 1 of FDWFLD. With the default FLG "0" it also reloads the insurer
    ''' master array. It always returns True; a failure while reading the master propagates as an
    ''' exception.
    ''' </summary>
    Public Function WORK_SET(Optional FLG As String = "0") As Boolean
        Dim pRet As Boolean = True
        FDWFLD(0, 0) = "CHERRW"
        ' 5 key fields followed by 84 each of ERRCD, 左辺, 右辺 and 正誤, 341 names in all. Their
        ' positions match the CHERRW rows: ERRCD01 is at 5, 左辺01 at 89, 右辺01 at 173 and 正誤01 at
        ' 257.
        FDWFLD(0, 1) = "NENDO,TCD,HCD,KBN,様式,ERRCD01,ERRCD02,ERRCD03,ERRCD04,ERRCD05,ERRCD06,ERRCD07,ERRCD08,ERRCD09,ERRCD10,ERRCD11,ERRCD12,ERRCD13,ERRCD14,ERRCD15,ERRCD16,ERRCD17,ERRCD18,ERRCD19,ERRCD20,ERRCD21,ERRCD22,ERRCD23,ERRCD24,ERRCD25,ERRCD26,ERRCD27,ERRCD28,ERRCD29,ERRCD30,ERRCD31,ERRCD32,ERRCD33,ERRCD34,ERRCD35,ERRCD36,ERRCD37,ERRCD38,ERRCD39,ERRCD40,ERRCD41,ERRCD42,ERRCD43,ERRCD44,ERRCD45,ERRCD46,ERRCD47,ERRCD48,ERRCD49,ERRCD50,ERRCD51,ERRCD52,ERRCD53,ERRCD54,ERRCD55,ERRCD56,ERRCD57,ERRCD58,ERRCD59,ERRCD60,ERRCD61,ERRCD62,ERRCD63,ERRCD64,ERRCD65,ERRCD66,ERRCD67,ERRCD68,ERRCD69,ERRCD70,ERRCD71,ERRCD72,ERRCD73,ERRCD74,ERRCD75,ERRCD76,ERRCD77,ERRCD78,ERRCD79,ERRCD80,ERRCD81,ERRCD82,ERRCD83,ERRCD84,左辺01,左辺02,左辺03,左辺04,左辺05,左辺06,左辺07,左辺08,左辺09,左辺10,左辺11,左辺12,左辺13,左辺14,左辺15,左辺16,左辺17,左辺18,左辺19,左辺20,左辺21,左辺22,左辺23,左辺24,左辺25,左辺26,左辺27,左辺28,左辺29,左辺30,左辺31,左辺32,左辺33,左辺34,左辺35,左辺36,左辺37,左辺38,左辺39,左辺40,左辺41,左辺42,左辺43,左辺44,左辺45,左辺46,左辺47,左辺48,左辺49,左辺50,左辺51,左辺52,左辺53,左辺54,左辺55,左辺56,左辺57,左辺58,左辺59,左辺60,左辺61,左辺62,左辺63,左辺64,左辺65,左辺66,左辺67,左辺68,左辺69,左辺70,左辺71,左辺72,左辺73,左辺74,左辺75,左辺76,左辺77,左辺78,左辺79,左辺80,左辺81,左辺82,左辺83,左辺84,右辺01,右辺02,右辺03,右辺04,右辺05,右辺06,右辺07,右辺08,右辺09,右辺10,右辺11,右辺12,右辺13,右辺14,右辺15,右辺16,右辺17,右辺18,右辺19,右辺20,右辺21,右辺22,右辺23,右辺24,右辺25,右辺26,右辺27,右辺28,右辺29,右辺30,右辺31,右辺32,右辺33,右辺34,右辺35,右辺36,右辺37,右辺38,右辺39,右辺40,右辺41,右辺42,右辺43,右辺44,右辺45,右辺46,右辺47,右辺48,右辺49,右辺50,右辺51,右辺52,右辺53,右辺54,右辺55,右辺56,右辺57,右辺58,右辺59,右辺60,右辺61,右辺62,右辺63,右辺64,右辺65,右辺66,右辺67,右辺68,右辺69,右辺70,右辺71,右辺72,右辺73,右辺74,右辺75,右辺76,右辺77,右辺78,右辺79,右辺80,右辺81,右辺82,右辺83,右辺84,正誤01,正誤02,正誤03,正誤04,正誤05,正誤06,正誤07,正誤08,正誤09,正誤10,正誤11,正誤12,正誤13,正誤14,正誤15,正誤16,正誤17,正誤18,正誤19,正誤20,正誤21,正誤22,正誤23,正誤24,正誤25,正誤26,正誤27,正誤28,正誤29,正誤30,正誤31,正誤32,正誤33,正誤34,正誤35,正誤36,正誤37,正誤38,正誤39,正誤40,正誤41,正誤42,正誤43,正誤44,正誤45,正誤46,正誤47,正誤48,正誤49,正誤50,正誤51,正誤52,正誤53,正誤54,正誤55,正誤56,正誤57,正誤58,正誤59,正誤60,正誤61,正誤62,正誤63,正誤64,正誤65,正誤66,正誤67,正誤68,正誤69,正誤70,正誤71,正誤72,正誤73,正誤74,正誤75,正誤76,正誤77,正誤78,正誤79,正誤80,正誤81,正誤82,正誤83,正誤84"
        ' One type letter per field name, in the same order: D, N or X.
        FDWFLD(0, 2) = "D,N,N,N,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X"
        FDWFLD(0, 3) = "1,1,1,1,1,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84,84"
        FDWFLD(0, 4) = "8,3,4,3,20,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,7,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,16,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2,2"

        FDWFLD(1, 0) = "保険者マスタ"
        FDWFLD(1, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2,SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD,KOUKBN"
        FDWFLD(1, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N,N"
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(1, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4,2"

        ' Any FLG other than "0" leaves 保険者マスタ as it was.
        If FLG = "0" Then
            保険者マスタ_READ()
        End If
        Return pRet

    End Function
    ''' <summary>
    ''' Runs the checks in a fixed order: both form checks append to CHERRW, then ERR作 writes the
    ''' rows. The work area should be reset with ERRW削 or ERRW削2 first. Otherwise columns from an
    ''' earlier run are inserted again, or, on a fresh instance, column 0 stays empty and nothing is
    ''' written.
    ''' </summary>
    Public Function FPD_OUT(g選択 As Integer) As Boolean
        Try

            JISCNT = 0 '名称編集数

            未02CHK(g選択)
            未07CHK(g選択)

            ERR作(g選択)
            Return True

        Catch ex As Exception
            Throw New Exception("FPD_OUT " & ex.Message, ex)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Checks form 2 records for the year and prefecture and appends one CHERRW column per record,
    ''' with KBN 1 and a single check EM02001. That check records whether M013 is filled.
    ''' </summary>
    Public Function 未02CHK(g選択 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.M013 As tb1_M013"
        strSQL &= " FROM 様式2M As tb1 "
        ' g選択 is written into the SQL as a literal. With 0 the filter keeps only gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ;
        ' with 1 it becomes "(1=0 AND ...) OR (1=1 AND (select SEL ...)=1)" and keeps insurers
        ' whose master SEL is 1. Any other value matches no rows.
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Dim pRet As Boolean = False
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                While (myReader.Read() = True)
                    Dim 年度 As Date = myReader("tb1_年度")
                    OUTCNT += 1
                    ' Preserve can grow only the last dimension, so rows stay fixed at 0..400 and
                    ' each record gets a new column.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(0, OUTCNT) = myReader("tb1_年度")
                    CHERRW(1, OUTCNT) = myReader("tb1_都道府県番号")
                    CHERRW(2, OUTCNT) = myReader("tb1_保険者番号")
                    CHERRW(3, OUTCNT) = 1
                    CHERRW(4, OUTCNT) = "様式第２"

                    CHERRW(5, OUTCNT) = "EM02001"
                    '項目1
                    CHERRW(89, OUTCNT) = If(IsDBNull(myReader("tb1_M013")), "", Date.Parse(myReader("tb1_M013")).ToString("yyyy/MM/dd"))
                    CHERRW(173, OUTCNT) = " "
                    CHERRW(257, OUTCNT) = If(IsDBNull(myReader("tb1_M013")), "×", "○")

                End While
            End If
            ' Disposing here and setting the reader to Nothing makes the Finally check skip the
            ' second Dispose.
            myReader.Dispose() : myReader = Nothing

        Catch ex As Exception
            Throw New Exception("未02CHK " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
        pRet = True
        Return pRet
    End Function

    ''' <summary>
    ''' Checks form 7 records the same way as 未02CHK, with KBN 2 and four checks in slots 1-4. They
    ''' test that M013 and M031 are present, that M037 is exactly zero, and that M031 falls inside
    ''' the fiscal period of 年度.
    ''' </summary>
    Public Function 未07CHK(g選択 As Integer) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ", tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ", tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ", tb1.M013 As tb1_M013"
        strSQL &= ", tb1.M031 As tb1_M031"
        strSQL &= ", tb1.M037 As tb1_M037"
        strSQL &= " FROM 様式7M As tb1 "
        strSQL &= " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        Dim pRet As Boolean = False
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                While (myReader.Read() = True)
                    Dim 年度 As Date = myReader("tb1_年度")
                    ' The period runs from April 1 of 年度's year to March 31 of the next year, the
                    ' latter obtained by adding one year through HIdukeWA. For 年度 2023/04/01 this
                    ' gives 2023/04/01 to 2024/03/31.
                    Dim 期首 As Date = 年度.ToString("yyyy") & "/04/01"
                    Dim 期末 As Date = Date.Parse(HIdukeWA(年度, 1, "Y")).ToString("yyyy") & "/03/31"
                    OUTCNT += 1
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(0, OUTCNT) = myReader("tb1_年度")
                    CHERRW(1, OUTCNT) = myReader("tb1_都道府県番号")
                    CHERRW(2, OUTCNT) = myReader("tb1_保険者番号")
                    CHERRW(3, OUTCNT) = 2
                    CHERRW(4, OUTCNT) = "様式第７"


                    CHERRW(5, OUTCNT) = "EM07001"
                    CHERRW(89, OUTCNT) = If(IsDBNull(myReader("tb1_M013")), "", Date.Parse(myReader("tb1_M013")).ToString("yyyy/MM/dd"))
                    CHERRW(173, OUTCNT) = " "
                    CHERRW(257, OUTCNT) = If(IsDBNull(myReader("tb1_M013")), "×", "○")

                    CHERRW(6, OUTCNT) = "EM07002"
                    CHERRW(90, OUTCNT) = If(IsDBNull(myReader("tb1_M031")), "", Date.Parse(myReader("tb1_M031")).ToString("yyyy/MM/dd"))
                    CHERRW(174, OUTCNT) = " "
                    CHERRW(258, OUTCNT) = If(IsDBNull(myReader("tb1_M031")), "×", "○")

                    CHERRW(7, OUTCNT) = "EM07003"
                    ' The left side is M037 with thousands separators, for example 1234 becoming
                    ' "1,234". The right side is always "0". AndAlso skips the comparison when the
                    ' value is NULL, so NULL gives ×.
                    CHERRW(91, OUTCNT) = If(IsDBNull(myReader("tb1_M037")), "", Val(myReader("tb1_M037")).ToString("#,0"))
                    CHERRW(175, OUTCNT) = Val(0).ToString("#,0")
                    CHERRW(259, OUTCNT) = If(IsDBNull(myReader("tb1_M037")) = False AndAlso myReader("tb1_M037") = 0, "○", "×")

                    CHERRW(8, OUTCNT) = "EM07004"
                    CHERRW(92, OUTCNT) = If(IsDBNull(myReader("tb1_M031")), "", Date.Parse(myReader("tb1_M031")).ToString("yyyy/MM/dd"))
                    CHERRW(176, OUTCNT) = " "
                    ' ○ only when M031 is present and lies between 期首 and 期末 inclusive; NULL or a
                    ' date outside the period gives ×.
                    CHERRW(260, OUTCNT) = If(IsDBNull(myReader("tb1_M031")) = False, If(myReader("tb1_M031") >= 期首 And myReader("tb1_M031") <= 期末, "○", "×"), "×")

                End While
            End If
            ' Disposing here and setting the reader to Nothing leaves the Finally block with
            ' nothing to release on the normal path.
            myReader.Dispose() : myReader = Nothing

        Catch ex As Exception
            Throw New Exception("未07CHK " & ex.Message, ex)
        Finally
            If myReader Is Nothing = False Then
                myReader.Dispose()
                myReader = Nothing
            End If
        End Try
        pRet = True
        Return pRet
    End Function

End Class
