Imports Microsoft.AspNet.Identity.Owin
Imports System.Data.Odbc
Imports Microsoft.AspNet.Identity
Partial Public Class ClsSumm
    ''' <summary>
    ''' Returns the first row's value of one column or expression as a string. bl records whether
    ''' that value is numeric, so a NULL or a missing row comes back as "0" rather than "". Only the
    ''' first row read is used, however many rows match.
    ''' </summary>
    Public Function Refer(ByVal pTable As String, ByVal pItem As String,
                          Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As String
        Dim RET As String = ""
        Dim bool1 As Boolean = False
        Dim myReader1 As OdbcDataReader = Nothing
        Dim mySql As String = ""
        Dim dt As New DataTable
        Dim wType As String
        Dim bl As Boolean
        bl = False

        ' Any item containing +, -, * or / is treated as an expression. It is aliased as item,
        ' read back under that alias, and taken as numeric with no schema lookup. For example,
        ' "H041+H042" becomes "H041+H042 As item".
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            bool1 = True
            bl = True
            pItem = pItem & " As item"
        End If

        mySql = "Select " & pItem & " FROM " & pTable
        ' pCond is appended as raw SQL after Where, so callers must pass a complete condition with
        ' its literals already quoted.
        If pCond <> "" Then mySql = mySql & " Where " & pCond

        mySql = mySql & ";"

        Try
            If bool1 = False Then
                ' For a plain column, the table schema decides bl: character, date and time types
                ' set it to False, and any other type sets it to True. If no schema row has that
                ' column name, bl keeps its initial False, so an empty result gives "".
                dt = db.GetSchema(pTable.ToLower)

                For i = 0 To dt.Rows.Count - 1
                    If dt.Rows(i).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        wType = dt.Rows(i).Item("TYPE_NAME")
                        If wType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or wType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or wType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            wType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            bl = False
                        Else
                            bl = True
                        End If
                        Exit For
                    End If
                Next
            End If

            myReader1 = db.ExecuteSql2(mySql)

            If myReader1.HasRows Then
                myReader1.Read()
                If bool1 = True Then
                    ' The expression path reads the value by its alias. The plain path reads it by
                    ' the item name itself, so pItem must be exactly the returned column name.
                    RET = GetValue(myReader1, "item", bl)
                Else
                    '２項目以上の計算項目の場合でも名称引けるよう変更
                    RET = GetValue(myReader1, pItem, bl)
                End If
            Else
                If bl = True Then
                    RET = "0"
                Else
                    RET = "" 'No Record
                End If
            End If
            myReader1.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer " & ex.Message, ex)
        Finally
            ' Disposing here also covers the case where ExecuteSql2 or the read throws. On success
            ' the reader has already been disposed once above.
            If myReader1 IsNot Nothing Then myReader1.Dispose()

        End Try

        Return RET
    End Function
    ''' <summary>
    ''' Like Refer, but reads the first column of the first row as Decimal. It returns 0 when there
    ''' is no row or the value is NULL. A value that CDec cannot convert raises an exception, which
    ''' is rethrown with the Refer2 prefix. The alias added for expressions does not change which
    ''' column is read.
    ''' </summary>
    Public Function Refer2(ByVal pTable As String, ByVal pItem As String,
                          Optional ByVal pCond As String = "", Optional ByVal pDsn As String = "") As Decimal
        Dim RET As Decimal = 0
        Dim myReader1 As OdbcDataReader = Nothing
        Dim mySql As String = ""
        Dim dt As New DataTable

        '2021/04/20
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("*") >= 0 Or pItem.IndexOf("/") >= 0 Then
            pItem = pItem & " As item"
        End If

        mySql = "Select " & pItem & " FROM " & pTable
        If pCond <> "" Then mySql = mySql & " Where " & pCond

        mySql = mySql & ";"

        Try

            myReader1 = db.ExecuteSql2(mySql)
            If myReader1.HasRows Then
                myReader1.Read()
                If Not myReader1.IsDBNull(0) Then RET = CDec(myReader1(0))
            End If
            myReader1.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        Finally
            If myReader1 IsNot Nothing Then myReader1.Dispose()

        End Try

        Return RET
    End Function
    ''' <summary>
    ''' Checks whether a row exists where pItem equals pData, plus the optional AND condition. pKbn
    ''' = 1 returns True when such a row exists. Any other pKbn inverts the answer and returns True
    ''' only when none exists.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, ByVal pTable As String, ByVal pItem As String,
                           Optional ByVal pCond As String = "") As Boolean
        '   戻り     存在する場合    :True (pKbn=1のとき)
        '            存在しない場合  :False(pKbn=1のとき)
        '

        Dim RET As Boolean = False
        Dim mySql As String = ""

        ' Single quotes in pData are doubled so the value stays one string literal; for example,
        ' O'Brien becomes 'O''Brien'.
        mySql = "Select " & pItem & " FROM " & pTable & " Where " & pItem & " = '" & Replace(pData, "'", "''") & "'"
        If pCond <> "" Then mySql = mySql & " AND " & pCond
        mySql = mySql & ";"
        Try
            Dim myReader1 As OdbcDataReader = db.ExecuteSql2(mySql)
            If myReader1.HasRows Then
                If pKbn = 1 Then
                    RET = True '存在する場合
                Else
                    RET = False '存在しない場合
                End If
            Else
                If pKbn = 1 Then
                    RET = False '存在しない場合
                Else
                    RET = True '存在する場合
                End If
            End If
            myReader1.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally

        End Try

        Return RET
    End Function
    ''' <summary>
    ''' Same check for an integer key; the number is written into the SQL unquoted.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Int64, ByVal pTable As String, ByVal pItem As String,
                           Optional ByVal pCond As String = "") As Boolean
        Dim RET As Boolean = False
        Dim mySql As String = ""

        mySql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData
        If pCond <> "" Then mySql = mySql & " AND " & pCond
        mySql = mySql & ";"
        Try
            Dim myReader1 As OdbcDataReader = db.ExecuteSql2(mySql)
            If myReader1.HasRows Then
                If pKbn = 1 Then
                    RET = True '存在する場合
                Else
                    RET = False '存在しない場合
                End If
            Else
                If pKbn = 1 Then
                    RET = False '存在しない場合
                Else
                    RET = True '存在する場合
                End If
            End If
            myReader1.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally

        End Try

        Return RET
    End Function
    ''' <summary>
    ''' Same check for a decimal key, which is also written unquoted.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String,
                           Optional ByVal pCond As String = "") As Boolean
        Dim RET As Boolean = False
        Dim mySql As String = ""

        mySql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData
        If pCond <> "" Then mySql = mySql & " AND " & pCond
        mySql = mySql & ";"
        Try
            Dim myReader1 As OdbcDataReader = db.ExecuteSql2(mySql)
            If myReader1.HasRows Then
                If pKbn = 1 Then
                    RET = True '存在する場合
                Else
                    RET = False '存在しない場合
                End If
            Else
                If pKbn = 1 Then
                    RET = False '存在しない場合
                Else
                    RET = True '存在する場合
                End If
            End If
            myReader1.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        Finally

        End Try

        Return RET
    End Function

    ''' <summary>
    ''' Finds the GENGO row whose SDATE to EDATE range contains pDate, and returns its GENGO text, a
    ''' space, and the year within that era. The range test compares strings, so pDate must use the
    ''' same format as the stored dates. Returns "" when no range matches.
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String
        Dim retWareki As String = ""
        Dim retNen As String
        Dim myReader2 As OdbcDataReader = Nothing
        Dim mySql As String = ""

        mySql = "SELECT * FROM GENGO Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader2 = db.ExecuteSql2(mySql)
            If myReader2.HasRows Then
                myReader2.Read()

                Dim wstr As String = myReader2("GENGO")
                retNen = myReader2("SDATE")
                retNen = retNen.Substring(0, 4)
                ' Era year is the year of pDate minus the year of SDATE plus 1, taking the first
                ' four characters of each. For example, SDATE starting 2019 and pDate 2021-04-20
                ' give 3. A pDate that does not start with four digits makes Integer.Parse throw.
                retNen = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(retNen) + 1

                retWareki = wstr & " " & retNen
            End If
            myReader2.Dispose()
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally

        End Try

        Return retWareki
    End Function

    ''' <summary>
    ''' Converts an era-based date string to a Western one. It looks up GENGO2 by the SDATE to EDATE
    ''' range, adds ADDNEN to the two-digit year at the start of pDate, and keeps the rest of pDate
    ''' as it is. Returns "" when no range matches.
    ''' </summary>
    Public Function GetSeireki(ByVal pDate As String) As String
        Dim retSeireki As String = ""
        Dim retNen As String
        Dim myReader2 As OdbcDataReader = Nothing

        Dim mySql As String = ""
        mySql = "SELECT * FROM GENGO2 Where SDATE <= '" & Replace(pDate, "'", "''") & "' AND EDATE >= '" & Replace(pDate, "'", "''") & "';"
        Try
            myReader2 = db.ExecuteSql2(mySql)
            If myReader2.HasRows Then
                myReader2.Read()
                retNen = myReader2("ADDNEN")
                ' Example: pDate 03/04/20 with ADDNEN 2018 gives 2021, so the result is
                ' 2021/04/20.
                retNen = Integer.Parse(pDate.Substring(0, 2)) + Integer.Parse(retNen)

                retSeireki = retNen & pDate.Substring(2)
            End If
            myReader2.Dispose()
        Catch ex As Exception
            Throw New Exception("GetSeireki " & ex.Message, ex)
        Finally

        End Try

        Return retSeireki
    End Function
    ''' <summary>
    ''' Deletes every GNERR row whose ERRCD is an empty string. Rows where ERRCD is NULL do not
    ''' satisfy = '' and are kept. Returns True or throws; it never returns False.
    ''' </summary>
    Public Function ERRCD削() As Boolean
        Dim RET As Boolean = False
        Dim mySql As String = ""

        mySql = "  Delete From GNERR as tb1 "
        mySql = mySql & " where tb1.ERRCD = '' "

        Try
            db.ExecuteSql(mySql)
            RET = True
        Catch ex As Exception
            Throw New Exception("ERRCD削 " & ex.Message, ex)
        Finally

        End Try

        Return RET
    End Function

    ''' <summary>
    ''' Reads a column by name from the reader's current row, so Read must already have returned
    ''' True. A NULL becomes "0" when pNum is True and "" otherwise, and any other value is
    ''' converted with ToString. GetOrdinal throws if no column has that name.
    ''' </summary>
    Public Function GetValue(ByVal myReader As OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        Dim RET As String = ""
        Dim myCol As Integer = 0

        myCol = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(myCol) = True Then
            If pNum = True Then
                RET = "0"
            Else
                RET = ""
            End If
        Else
            RET = myReader.GetValue(myCol).ToString
        End If
        Return RET
    End Function

End Class
