' Fills blank form rows from a related table and provides shared single-value lookups, existence
' checks, calendar-year conversions and an error-row purge, all built as SQL text and run through
' db. The two copy methods join a target table to a source table on 年度, 都道府県番号 and 保険者番号, limited
' to the keys held in gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Each row whose four H0100x columns
' are all blank gets the source values, one UPDATE per row. Refer and Refer2 return the first
' column of the first row. Refer3 returns a sum. Every method rethrows failures wrapped with its
' own name as a prefix.
Imports System.Web
Imports System.Data.SqlClient

Partial Public Class ClsKousin

    ''' <summary>
    ''' Copies H01001 to H01004 from 様式21HF2 into matching 様式24HF02 rows whose four values are all
    ''' blank, and returns True once every joined row has been checked.
    ''' </summary>
    Public Function 基24F2転() As Boolean
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        基24F2転 = False
        ' Both tables have H0100x columns, so each side gets a tb1_ or tb2_ alias; without them
        ' the reader could not tell which table's value it is reading.
        Dim strSQL As String = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb2.H01001 as tb2_H01001"
        strSQL += ",tb2.H01002 as tb2_H01002"
        strSQL += ",tb2.H01003 as tb2_H01003"
        strSQL += ",tb2.H01004 as tb2_H01004"
        strSQL += " from 様式24HF02 as tb1"
        strSQL += " inner join 様式21HF2 as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        ' gﾈﾝﾄﾞ is quoted as text, while the prefecture and insurer numbers are placed unquoted,
        ' so they must hold plain numbers.
        strSQL += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                Do While myReader.Read()
                    ' Null becomes "", so a null and an empty string count as the same blank. A
                    ' null source value is later written back as an empty string, not as null.
                    Dim str1_H01001 As String = IIf(IsDBNull(myReader.Item("tb1_H01001")), "", myReader.Item("tb1_H01001"))
                    Dim str1_H01002 As String = IIf(IsDBNull(myReader.Item("tb1_H01002")), "", myReader.Item("tb1_H01002"))
                    Dim str1_H01003 As String = IIf(IsDBNull(myReader.Item("tb1_H01003")), "", myReader.Item("tb1_H01003"))
                    Dim str1_H01004 As String = IIf(IsDBNull(myReader.Item("tb1_H01004")), "", myReader.Item("tb1_H01004"))
                    Dim str2_H01001 As String = IIf(IsDBNull(myReader.Item("tb2_H01001")), "", myReader.Item("tb2_H01001"))
                    Dim str2_H01002 As String = IIf(IsDBNull(myReader.Item("tb2_H01002")), "", myReader.Item("tb2_H01002"))
                    Dim str2_H01003 As String = IIf(IsDBNull(myReader.Item("tb2_H01003")), "", myReader.Item("tb2_H01003"))
                    Dim str2_H01004 As String = IIf(IsDBNull(myReader.Item("tb2_H01004")), "", myReader.Item("tb2_H01004"))
                    ' The row is overwritten only when all four target values are blank. A row
                    ' with even one filled value is left unchanged, so values already entered are
                    ' never replaced.
                    If str1_H01001 = "" And (str1_H01002 = "") And (str1_H01003 = "") And (str1_H01004 = "") Then
                        strSQL = "UPDATE 様式24HF02 Set "
                        strSQL += " H01001 =  '" & str2_H01001.Replace("'", "''") & "'"
                        strSQL += ",H01002 =  '" & str2_H01002.Replace("'", "''") & "'"
                        strSQL += ",H01003 =  '" & str2_H01003.Replace("'", "''") & "'"
                        strSQL += ",H01004 =  '" & str2_H01004.Replace("'", "''") & "'"
                        ' PKSEQ is placed unquoted and picks out the single tb1 row this joined
                        ' record came from.
                        strSQL += " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                        ' The UPDATE is sent while the reader is still open and iterating, one
                        ' statement per qualifying row.
                        db.ExecuteSql(strSQL)
                    End If
                Loop
            End If
            ' Return is reached only after the whole loop finishes. Any failure leaves through the
            ' Catch instead, so a False result is never seen by the caller.
            Return True
        Catch ex As Exception
            ' The method name is added to the message and the original exception is kept as the
            ' inner exception, so callers can tell which step failed.
            Throw New Exception("基24F2転 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps as 基24F2転, but works on the 様式24HF02N and 様式21HF2N tables. A change
    ''' to the copy rule in one method needs the same change in the other.
    ''' </summary>
    Public Function 基24F2続転() As Boolean
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        基24F2続転 = False
        Dim strSQL As String = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb2.H01001 as tb2_H01001"
        strSQL += ",tb2.H01002 as tb2_H01002"
        strSQL += ",tb2.H01003 as tb2_H01003"
        strSQL += ",tb2.H01004 as tb2_H01004"
        strSQL += " from 様式24HF02N as tb1"
        strSQL += " inner join 様式21HF2N as tb2 on tb1.年度 = tb2.年度 and tb1.都道府県番号 = tb2.都道府県番号 and tb1.保険者番号 = tb2.保険者番号"
        strSQL += " where tb1.年度 = '" & gﾈﾝﾄﾞ & "' and tb1.都道府県番号 = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " and tb1.保険者番号 = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Try
            myReader = db.ExecuteSql2(strSQL)
            If myReader.HasRows Then
                Do While myReader.Read()
                    Dim str1_H01001 As String = IIf(IsDBNull(myReader.Item("tb1_H01001")), "", myReader.Item("tb1_H01001"))
                    Dim str1_H01002 As String = IIf(IsDBNull(myReader.Item("tb1_H01002")), "", myReader.Item("tb1_H01002"))
                    Dim str1_H01003 As String = IIf(IsDBNull(myReader.Item("tb1_H01003")), "", myReader.Item("tb1_H01003"))
                    Dim str1_H01004 As String = IIf(IsDBNull(myReader.Item("tb1_H01004")), "", myReader.Item("tb1_H01004"))
                    Dim str2_H01001 As String = IIf(IsDBNull(myReader.Item("tb2_H01001")), "", myReader.Item("tb2_H01001"))
                    Dim str2_H01002 As String = IIf(IsDBNull(myReader.Item("tb2_H01002")), "", myReader.Item("tb2_H01002"))
                    Dim str2_H01003 As String = IIf(IsDBNull(myReader.Item("tb2_H01003")), "", myReader.Item("tb2_H01003"))
                    Dim str2_H01004 As String = IIf(IsDBNull(myReader.Item("tb2_H01004")), "", myReader.Item("tb2_H01004"))
                    ' The same all-four-blank rule decides which 様式24HF02N rows get the 様式21HF2N
                    ' values.
                    If str1_H01001 = "" And (str1_H01002 = "") And (str1_H01003 = "") And (str1_H01004 = "") Then
                        strSQL = "UPDATE 様式24HF02N Set "
                        strSQL += " H01001 =  '" & str2_H01001.Replace("'", "''") & "'"
                        strSQL += ",H01002 =  '" & str2_H01002.Replace("'", "''") & "'"
                        strSQL += ",H01003 =  '" & str2_H01003.Replace("'", "''") & "'"
                        strSQL += ",H01004 =  '" & str2_H01004.Replace("'", "''") & "'"
                        strSQL += " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"
                        db.ExecuteSql(strSQL)
                    End If
                Loop
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("基24F2続転 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
    End Function

    ' Function Refer
    '  Arguments:pTable    - Table Name
    '            pItem     - Item Name
    '            pCond     - Condition
    '  Return Values:Data
    Function Refer(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As String
        ' Refer returns a single value as a string. Numeric columns and expressions give "0" when
        ' there is no value, and text, date or time columns give "".
        Dim RET As String = ""
        Dim flg As Boolean = False
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim dtTables As New DataTable
        Dim strType As String
        Dim blnNum As Boolean = False

        ' Any of + - * / marks pItem as an expression. For example, "A*B" becomes "SELECT A*B as
        ' item FROM T" and is treated as numeric. A column name that contains a hyphen also takes
        ' this path.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            flg = True
            blnNum = True
            pItem += " as item"
        End If
        SQL = "SELECT " + pItem + " FROM " + pTable
        If pCond <> "" Then
            SQL = SQL + " Where " + pCond
        End If
        SQL = SQL + ";"
        Try
            If flg = False Then
                ' The schema is read only for a plain column. The match compares COLUMN_NAME with
                ' the lowercased pItem exactly. If no column matches, blnNum stays False and the
                ' result is treated as text.
                dtTables = db.GetSchema(pTable.ToLower)
                For i As Integer = 0 To dtTables.Rows.Count - 1
                    If dtTables.Rows(i)("COLUMN_NAME").ToString = pItem.ToLower Then
                        strType = dtTables.Rows(i)("TYPE_NAME")
                        ' Types containing char, date or time count as text. Any other type found
                        ' in the schema counts as numeric, which sets the default returned for
                        ' null or for no rows.
                        If strType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            strType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            strType.IndexOf("date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            strType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            strType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then

                            blnNum = False
                        Else
                            blnNum = True
                        End If
                        Exit For
                    End If
                Next
            End If
            myReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                ' Only the first row is read, so a condition that matches several rows returns
                ' whichever row the database yields first.
                myReader.Read()
                If flg Then
                    RET = GetValue(myReader, "item", blnNum)
                Else
                    RET = GetValue(myReader, pItem, blnNum)
                End If
            Else
                ' No matching row gives the same default as a null value, so callers cannot tell
                ' "no row" from "null".
                If blnNum Then
                    RET = "0"
                Else
                    RET = ""
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Refer = RET
    End Function
    ''' <summary>
    ''' Refer2 returns the first column of the first row as a Decimal, or 0 when there is no row or
    ''' the value is null.
    ''' </summary>
    Function Refer2(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Refer2 = 0
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim dtTables As New DataTable

        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem += " as item"
        End If
        SQL = "SELECT " + pItem + " FROM " + pTable
        If pCond <> "" Then
            SQL = SQL + " Where " + pCond
        End If
        SQL = SQL + ";"
        Try
            myReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                myReader.Read()
                ' The value is read by ordinal 0, so the "item" alias added above has no effect on
                ' which column is returned.
                If Not myReader.IsDBNull(0) Then Refer2 = myReader.Item(0)
            Else
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try
    End Function
    Function Refer3(pTable As String, pItem As String, Optional pCond As String = "", Optional pDsn As String = "") As Decimal
        Refer3 = 0
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        ' This local db hides the class member of the same name, so Refer3 opens its own
        ' connection instead of sharing the class's one.
        Dim db As New OdbcDbIf
        Dim strSQL As String = ""
        Dim dtTables As New DataTable
        ' For example, pItem "金額" and condition "X = 1" produce "SELECT sum(金額) as item FROM T
        ' Where X = 1;". The sum is null when no rows match, which leaves the result at 0.
        pItem = "sum(" + pItem + ") as item"
        strSQL = "SELECT " + pItem + " FROM " + pTable
        If pCond <> "" Then
            strSQL = strSQL + " Where " + pCond
        End If
        strSQL = strSQL + ";"
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            myReader = db.ExecuteSql2(strSQL, -1)
            If myReader.HasRows Then
                myReader.Read()
                If Not myReader.IsDBNull(0) Then Refer3 = myReader.Item(0)
            Else
            End If
        Catch ex As Exception
            Throw New Exception("Refer3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
            ' Disconnect sits in Finally, so the private connection is closed after both success
            ' and failure.
            db.Disconnect()
        End Try
    End Function
    ''' <summary>
    ''' The check is run with pKbn = 1: the result is True when at least one row has pItem equal to
    ''' pData. With any other pKbn the result is inverted and means "does not exist".
    ''' </summary>
    Function Exist(pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim RET As Boolean = False
        Dim SQL As String = ""
        ' The string overload quotes pData and doubles any embedded single quotes. The Long and
        ' Decimal overloads place the number unquoted.
        SQL = "SELECT " + pItem + " FROM " + pTable + " Where " + pItem + " = '" + Replace(pData, "'", "''") + "'"
        If pCond <> "" Then
            SQL = SQL + " AND " + pCond
        End If
        SQL = SQL + ";"
        Try
            Dim myReader As System.Data.Odbc.OdbcDataReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                If pKbn = 1 Then
                    RET = True
                Else
                    RET = False
                End If
            Else
                If pKbn = 1 Then
                    RET = False
                Else
                    RET = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Exist = RET
    End Function
    ''' <summary>
    ''' Same result rules as the string overload, for a Long key compared without quotes.
    ''' </summary>
    Function Exist(pKbn As Integer, pData As Long, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim RET As Boolean = False
        Dim SQL As String = ""
        SQL = "SELECT " + pItem + " FROM " + pTable + " Where " + pItem + " = " & pData
        If pCond <> "" Then
            SQL = SQL + " AND " + pCond
        End If
        SQL = SQL + ";"
        Try
            Dim myReader As System.Data.Odbc.OdbcDataReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                If pKbn = 1 Then
                    RET = True
                Else
                    RET = False
                End If
            Else
                If pKbn = 1 Then
                    RET = False
                Else
                    RET = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Exist = RET
    End Function
    ''' <summary>
    ''' Same result rules as the string overload, for a Decimal key compared without quotes.
    ''' </summary>
    Function Exist(pKbn As Integer, pData As Decimal, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Dim RET As Boolean = False
        Dim SQL As String = ""
        SQL = "SELECT " + pItem + " FROM " + pTable + " Where " + pItem + " = " & pData
        If pCond <> "" Then
            SQL = SQL + " AND " + pCond
        End If
        SQL = SQL + ";"
        Try
            Dim myReader As System.Data.Odbc.OdbcDataReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                If pKbn = 1 Then
                    RET = True
                Else
                    RET = False
                End If
            Else
                If pKbn = 1 Then
                    RET = False
                Else
                    RET = True
                End If
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Exist = RET
    End Function
    ''' <summary>
    ''' GetWareki finds the GENGO row whose SDATE to EDATE range holds pDate and returns its GENGO
    ''' name, a space and the year within that era. It returns "" when no range matches.
    ''' </summary>
    Function GetWareki(pDate As String) As String
        Dim RET As String = ""
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim tmp As String
        ' The dates are compared as strings, so pDate must use the same sortable layout as SDATE
        ' and EDATE, with the four-digit year first.
        SQL = "SELECT * FROM GENGO Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                myReader.Read()
                Dim strWareki As String = myReader("GENGO")
                tmp = myReader("SDATE")
                tmp = tmp.Substring(0, 4)
                ' For example, pDate "2021..." and SDATE "2019..." give 2021 - 2019 + 1 = 3, so
                ' the first year of an era counts as 1.
                tmp = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(tmp) + 1
                RET = strWareki & " " & tmp
            Else
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
        End Try
        Return RET
    End Function
    ''' <summary>
    ''' GetSeireki turns a date whose first two characters are an era year into a Western year,
    ''' using ADDNEN from the matching GENGO2 row. It returns "" when no row matches.
    ''' </summary>
    Function GetSeireki(pDate As String) As String
        Dim RET As String = ""
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim tmp As String
        SQL = "SELECT * FROM GENGO2 Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader = db.ExecuteSql2(SQL)
            If myReader.HasRows Then
                myReader.Read()
                tmp = myReader("ADDNEN")
                ' For example, pDate "05/04/01" with ADDNEN 2018 gives 5 + 2018 = 2023, and the
                ' result is "2023/04/01". Leading zeros in the era year disappear through
                ' Integer.Parse.
                tmp = Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(tmp)
                RET = tmp & pDate.Substring(2)
            Else
            End If
            myReader.Dispose()
        Catch ex As Exception
            Throw New Exception("GetSeireki " & ex.Message, ex)
        Finally
        End Try
        Return RET
    End Function
    ''' <summary>
    ''' Deletes every GNERR row whose ERRCD is an empty string and returns True when the statement
    ''' runs without error.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        ERRCD削 = False
        Dim strSQL As String = "  Delete From GNERR as tb1 "
        strSQL += " where tb1.ERRCD = '' "
        Try
            db.ExecuteSql(strSQL)
            ERRCD削 = True
        Catch ex As Exception
            Throw New Exception("ERRCD削 " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads one named column from the current row as a string. A null becomes "0" when pNum is set
    ''' and "" otherwise, so callers always receive a non-null string.
    ''' </summary>
    Function GetValue(myReader As System.Data.Odbc.OdbcDataReader, strName As String, pNum As Boolean) As String
        Dim RET As String = ""
        Dim Val As Integer = 0
        ' The column is looked up by name, so an unknown name makes GetOrdinal throw instead of
        ' returning a default.
        Val = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(Val) Then
            If pNum Then
                RET = "0"
            Else
                RET = ""
            End If
        Else
            RET = myReader.GetValue(Val).ToString
        End If
        Return RET
    End Function

End Class
