Imports Microsoft.VisualBasic
Imports System
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web.UI
Imports itextsharp.text
Imports itextsharp.text.pdf

Imports COSMOS2.COSMOS2

Partial Public Class ClsCheck

    ''' <summary>
    ''' Decides which connection class Open creates (OdbcDbIf2 when True, OdbcDbIf otherwise), and
    ''' whether Close disposes that connection; it must be set before Open is called.
    ''' </summary>
    Public gBack As Boolean = False
    ''' <summary>
    ''' Both ERRW削 and ERRW削2 reset this to -1 together with clearing CHERRW.
    ''' </summary>
    Public OUTCNT As Integer = 0
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer = 0
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer = 0
    Public gﾈﾝﾄﾞ As Date = Nothing
    Public gﾈﾝｹﾞﾂ As Date = Nothing
    Public gdiv As Integer = 0
    Dim gchkkey As String = ""
    ''' <summary>
    ''' Set to True only after a successful Connect in either Open overload, and back to False after
    ''' Disconnect in Close.
    ''' </summary>
    Dim ConFlg As Boolean = False
    Dim errmast As New DataTable("errmast")

    Dim INIT_FLG As Boolean = False

    ''' <summary>
    ''' Cleared to Nothing by ERRW削 and ERRW削2, and handed out by OBJ_SET under the name "CHERRW".
    ''' </summary>
    Public CHERRW(,) As String = Nothing
    ''' <summary>
    ''' Filled by 保険者マスタ_READ as a (20, 1000) grid: the first index is a field slot and the second
    ''' is the row's HCD value.
    ''' </summary>
    Public 保険者マスタ(,) As String = Nothing

    Public JISCNT As Integer = 0
    Dim FDWFLD(20, 5) As Object
    ''' <summary>
    ''' Shifts a date by KAZU years, months or days and returns it as yyyy/MM/dd. An empty pDate is
    ''' returned unchanged, and an unrecognised pYM only normalises the format. Failures are
    ''' rethrown with a "HizukeWa " prefix. For example, ("20240131", 1, "M") becomes 2024/01/31,
    ''' and AddMonths clamps the day, giving "2024/02/29".
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As String

        '引数　pDate ｙｙｙｙ/mm/dd
        '       KAZU 　整数
        '       pYM 年月日区分   　"D" DAY
        '                          "M" MONTH
        '                          "Y" YEAR
        Dim hiduke As String = pDate
        Try
            If pDate = "" Then
                HIdukeWA = hiduke
                Return HIdukeWA
            End If
            ' An 8-character value is taken as yyyyMMdd and slashes are inserted so that
            ' DateTime.Parse can read it; any other length is passed to Parse as it is.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim dtDate As DateTime = DateTime.Parse(pDate)
            If pYM = "Y" Then
                dtDate = dtDate.AddYears(KAZU)
            End If
            If pYM = "M" Then
                dtDate = dtDate.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                dtDate = dtDate.AddDays(CInt(KAZU))
            End If
            hiduke = dtDate.ToString("yyyy/MM/dd")
            HIdukeWA = hiduke
        Catch ex As Exception
            Throw New Exception("HizukeWa " + ex.Message, ex)
        Finally

        End Try
        Return HIdukeWA
    End Function
    '和暦元号・年を取得する
    Public Function GetWareki(ByVal pDate As Object) As String
        GetWareki = ""
        Dim ret As String = ""
        Dim Gengo_Y As String = ""

        ' A database null yields an empty string before any parsing or query happens.
        If IsDBNull(pDate) Then
            GetWareki = ""
            Exit Function
        End If
        '   System.String型をDateTime型に変換する  
        Dim sDate = DateTime.Parse(CStr(pDate)).ToString("yyyyMMdd") '変換する文字列 
        Dim myReader2 As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        ' The date is formatted as yyyyMMdd so that it can be compared as a string against the
        ' SDATE and EDATE range of each GENGO row; only the first matching row is read.
        strSQL = "Select * FROM GENGO Where SDATE <= '" & sDate & "' AND EDATE >= '" & sDate & "';"

        Try
            myReader2 = dbj.ExecuteSql2(strSQL)
            If myReader2.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader2.Read()
                Gengo_Y = myReader2.Item("GENGO")
                Dim wYear As String = ""
                wYear = myReader2.Item("SDATE")
                wYear = wYear.Substring(0, 4) '和暦起算
                ' The year within the era counts from 1 at the year in which SDATE starts. For
                ' example, a date in 2019 with SDATE starting "1989" gives 2019 - 1989 + 1 = 31,
                ' shown as "31". A single-digit result is padded to two digits.
                wYear = (Integer.Parse(sDate.Substring(0, 4)) - Integer.Parse(wYear) + 1).ToString("00")
                ' The result has two leading spaces, then GENGO, then a space, then the two-digit
                ' year; it stays empty when no GENGO row covers the date.
                ret = "  " & Gengo_Y & " " & wYear
            End If
            myReader2.Dispose()
        Catch ex As System.Exception
            Throw New Exception("GetWareki " + ex.Message, ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try
        GetWareki = ret
    End Function

    '和暦元号・年・月を取得する
    Public Function GetWarekiYM(ByVal pDate As String) As String
        Dim ret As String = ""
        Dim Gengo_Y As String = ""
        Dim wYear As String
        Dim sDate As String = DateTime.Parse(pDate).ToString("yyyyMMdd")
        Dim myReader2 As OdbcDataReader = Nothing

        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" & sDate & "' AND EDATE >= '" & sDate & "';"

        Try
            myReader2 = dbj.ExecuteSql2(strSQL)
            If myReader2.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader2.Read()
                Gengo_Y = myReader2.Item("GENGO")
                wYear = myReader2.Item("SDATE")
                wYear = wYear.Substring(0, 4) '和暦起算
                wYear = (Integer.Parse(sDate.Substring(0, 4)) - Integer.Parse(wYear) + 1).ToString("00")
                ret = "  " & Gengo_Y & " " & wYear & sDate.Substring(4, 2)
            End If
        Catch ex As System.Exception
            Throw New Exception("GetWarekiYM " + ex.Message, ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try
        Return ret
    End Function

    '和暦を書式（GG:元号 JJ:年 MM:月 DD:日）で取得する
    Public Function GetWareki2(ByVal pDate As String, ByVal FMT As String) As String
        Dim ret As String = ""
        Dim Gengo_Y As String = ""
        Dim wYear As String
        Dim sDate As String = ""
        Dim wFmt As String = ""
        Dim myReader2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        sDate = DateTime.Parse(pDate).ToString("yyyyMMdd")
        wFmt = FMT.ToUpper
        strSQL = "Select * FROM GENGO Where SDATE <= '" & sDate & "' AND EDATE >= '" & sDate & "';"

        Try
            myReader2 = dbj.ExecuteSql2(strSQL)
            If myReader2.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader2.Read()
                Gengo_Y = myReader2.Item("GENGO")
                wYear = myReader2.Item("SDATE")
                wYear = wYear.Substring(0, 4) '和暦起算
                ' Here the year is taken from the first four characters of pDate itself, not from
                ' the parsed date, so pDate must begin with a four-digit year.
                wYear = CStr(Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wYear) + 1)
                ret = wFmt
                ret = ret.Replace("GG", Gengo_Y)
                ret = ret.Replace("JJ", Val(wYear).ToString("00"))
                ret = ret.Replace("MM", sDate.Substring(4, 2))
                ret = ret.Replace("DD", sDate.Substring(6, 2))
            End If
        Catch ex As System.Exception
            Throw New Exception("GetWarekiYM " + ex.Message, ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the shared array that matches the given name; any other name yields a new empty
    ''' Object.
    ''' </summary>
    Private Function OBJ_SET(ByVal CNAME As String) As Object
        Dim OBJX As New Object

        Select Case CNAME
            Case "CHERRW"
                OBJX = CHERRW
            Case "保険者マスタ"
                OBJX = 保険者マスタ
        End Select

        Return OBJX
    End Function

    ''' <summary>
    ''' Returns the first row's value of a column or expression as a string. Numeric results default
    ''' to "0" and text, date and time results default to "" when the value is null or no row is
    ''' found. Only the first row is read, even if pCond matches several. For example, Refer("T",
    ''' "A", "B=1") runs "SELECT A FROM T Where B=1;".
    ''' </summary>
    Public Function Refer(ByVal pTable As String, _
                          ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As String

        Dim ret As String = ""
        Dim bField As Boolean = False
        Dim myReader2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim datax As New DataTable
        Dim fild_type As String
        Dim pField As Boolean = False
        ' An item containing +, -, "* " or "/ " is treated as a calculated expression. It is
        ' aliased as "item" so that GetValue can find it by name, and its result is treated as
        ' numeric without consulting the schema.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            '計算項目の場合as itemを付加する
            bField = True
            pField = True
            pItem = pItem & " As item"
        End If

        '----------------------------------------------------------------------------------
        'SQL文作成
        '----------------------------------------------------------------------------------

        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL = strSQL & ";"
        Try

            ' For a plain column, the table schema decides the default. A type name containing
            ' char, Date or time counts as text, and anything else counts as numeric. If the
            ' column is not found in the schema, pField stays False, so it is treated as text.
            If bField = False Then
                datax = dbj.GetSchema(pTable.ToLower)
                For i = 0 To datax.Rows.Count - 1
                    If datax.Rows(i).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        fild_type = datax.Rows(i).Item("TYPE_NAME")

                        If fild_type.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or fild_type.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or fild_type.IndexOf("Date", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or fild_type.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or fild_type.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            pField = False
                        Else
                            pField = True
                        End If
                        Exit For
                    End If
                Next
            End If

            myReader2 = dbj.ExecuteSql2(strSQL)
            If myReader2.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader2.Read()
                If bField = True Then
                    ret = GetValue(myReader2, "item", pField)
                Else
                    ret = GetValue(myReader2, pItem, pField)
                End If

            Else
                '該当レコードが発見されない場合
                If pField = True Then
                    ret = "0"
                Else
                    ret = ""
                End If
            End If
            myReader2.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer", ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as a Decimal. The value is 0 when there is no row
    ''' or the value is null. The "item" alias only changes the SQL, because the value is read by
    ''' ordinal 0. A value that CDec cannot convert raises an exception, which is rethrown with a
    ''' "Refer2 " prefix.
    ''' </summary>
    Public Function Refer2(ByVal pTable As String, _
                           ByVal pItem As String, _
                           Optional ByVal pCond As String = "") As Decimal

        Dim ret As Decimal = 0
        Dim myReader2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim datax As New DataTable
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            '計算項目の場合as itemを付加する
            pItem = pItem & " As item"
        End If

        '----------------------------------------------------------------------------------
        'SQL文作成
        '----------------------------------------------------------------------------------

        strSQL = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            strSQL = strSQL & " Where " & pCond
        End If
        strSQL = strSQL & ";"
        Try

            myReader2 = dbj.ExecuteSql2(strSQL)
            If myReader2.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader2.Read()

                If Not IsDBNull(myReader2(0)) Then ret = CDec(myReader2(0))

            End If
            myReader2.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer2 " + ex.Message, ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Reads a column by name from a reader that is already positioned on a row. A null becomes "0"
    ''' when pNum is True, and "" otherwise. GetOrdinal raises an exception if the reader has no
    ''' column with that name.
    ''' </summary>
    Public Function GetValue(ByVal myReader As Odbc.OdbcDataReader, _
                              ByVal strName As String, ByVal pNum As Boolean) As String
        'MyReaderブロックまにある項目を文字列に置き換えする
        GetValue = ""
        Dim index As Integer = 0

        index = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(index) Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(index).ToString
        End If
        Return GetValue
    End Function

    ''' <summary>
    ''' Strips trailing commas by scanning back from the end until a character other than a comma is
    ''' found. For example, "a,b,," scans positions 5 and 4, then stops at 3, and returns "a,b". An
    ''' empty string returns "".
    ''' </summary>
    Private Function CNM_CUT(inSTR As String) As String
        '文字列の最後の','を除く　　2015/08/26
        CNM_CUT = ""
        Dim i As Integer = 0
        Dim J As Integer = inSTR.Length
        Dim KAN As String = ""

        i = inSTR.Length
        While i >= 1
            J = i
            KAN = Mid(inSTR, i, 1)
            If KAN <> "," Then
                Exit While
            End If
            i -= 1
        End While

        Return Mid(inSTR, 1, J)

    End Function

    ''' <summary>
    ''' When pKbn is 1, returns True if a row with pItem equal to pData exists. For any other pKbn,
    ''' the result is reversed, so True means no row matches, as in a duplicate check. Single quotes
    ''' in pData are doubled so that the value stays inside its string literal.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, _
                          ByVal pData As String, _
                          ByVal pTable As String, _
                          ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As Boolean

        'KBN:データチェック種別 1--存在チェック
        '                       2--重複チェック　　　　　

        Dim FncReturn As Boolean = False
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        '----------------------------------------------------------------------------------
        'SQL文作成
        '----------------------------------------------------------------------------------

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & Replace(pData, "'", "''") & "'"
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader.Read()
                If pKbn = 1 Then
                    FncReturn = True
                Else
                    FncReturn = False
                End If
            Else
                '該当レコードが発見されない場合
                If pKbn = 1 Then
                    FncReturn = False
                Else
                    FncReturn = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist1 " + ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return FncReturn
    End Function

    ''' <summary>
    ''' This is the Long overload: pData is placed in the WHERE clause as a bare number without
    ''' quotes. The pKbn meaning is the same as in the string overload.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, _
                     ByVal pData As Long, _
                     ByVal pTable As String, _
                     ByVal pItem As String, _
                     Optional ByVal pCond As String = "") As Boolean

        'KBN:データチェック種別 1--存在チェック
        '                       2--重複チェック　　　　　

        Dim FncReturn As Boolean = False
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        '----------------------------------------------------------------------------------
        'SQL文作成
        '----------------------------------------------------------------------------------

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader.Read()
                If pKbn = 1 Then
                    FncReturn = True
                Else
                    FncReturn = False
                End If
            Else
                '該当レコードが発見されない場合
                If pKbn = 1 Then
                    FncReturn = False
                Else
                    FncReturn = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist2 " + ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return FncReturn
    End Function

    ''' <summary>
    ''' This is the Decimal overload: pData is placed in the WHERE clause as a bare number without
    ''' quotes. The pKbn meaning is the same as in the other overloads.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, _
                     ByVal pData As Decimal, _
                     ByVal pTable As String, _
                     ByVal pItem As String, _
                     Optional ByVal pCond As String = "") As Boolean

        'KBN:データチェック種別 1--存在チェック
        '                       2--重複チェック　　　　　

        Dim FncReturn As Boolean = False
        Dim myReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""

        '----------------------------------------------------------------------------------
        'SQL文作成
        '----------------------------------------------------------------------------------

        strSQL = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            strSQL = strSQL & " AND " & pCond
        End If
        strSQL = strSQL & ";"
        Try
            myReader = dbj.ExecuteSql2(strSQL)
            If myReader.HasRows = True Then
                '該当レコードが１件以上発見された場合
                myReader.Read()
                If pKbn = 1 Then
                    FncReturn = True
                Else
                    FncReturn = False
                End If
            Else
                '該当レコードが発見されない場合
                If pKbn = 1 Then
                    FncReturn = False
                Else
                    FncReturn = True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist3 " + ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try
        Return FncReturn
    End Function
    ''' <summary>
    ''' Sets SEL to 0 on every row of 保険者マスタ. It returns True only when the value from ExecuteSql5
    ''' converts to a number above zero, so an empty table gives False.
    ''' </summary>
    Public Function 選択解除() As Boolean
        Dim SQL As String = ""

        選択解除 = False
        Try

            SQL = ""
            SQL += "UPDATE 保険者マスタ"
            SQL += " SET SEL = 0"

            If CLng(dbj.ExecuteSql5(SQL)) > 0 Then

                選択解除 = True

            End If

        Catch ex As Exception
            Throw New Exception("選択解除エラー " + ex.Message, ex)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Loads the whole 保険者マスタ table into the shared array of the same name. Each row is stored in
    ''' the column whose index is its HCD value. The ReDim discards any earlier contents, so only
    ''' the rows from this read remain. The method returns True even when the table has no rows.
    ''' </summary>
    Public Function 保険者マスタ_READ() As Boolean
        ReDim 保険者マスタ(20, 1000)
        Dim SQLstring As String = ""
        Dim myReader2 As OdbcDataReader = Nothing
        Dim i As Integer = 0

        保険者マスタ_READ = False
        Try
            SQLstring = "SELECT * FROM 保険者マスタ"

            myReader2 = dbj.ExecuteSql2(SQLstring)

            If myReader2.HasRows = True Then

                While myReader2.Read

                    ' HCD must lie between 0 and 1000, or the array index fails and the exception
                    ' is rethrown. When two rows share an HCD, the later row overwrites the
                    ' earlier one.
                    i = myReader2("HCD")

                    保険者マスタ(0, i) = Decimal.Parse(myReader2("TCD")).ToString("00")
                    保険者マスタ(1, i) = Decimal.Parse(myReader2("HCD")).ToString("000")
                    保険者マスタ(2, i) = 0
                    保険者マスタ(3, i) = 0
                    保険者マスタ(4, i) = myReader2("DIV")
                    保険者マスタ(5, i) = 0
                    保険者マスタ(6, i) = myReader2("TNM")
                    保険者マスタ(7, i) = myReader2("HNM")
                    保険者マスタ(8, i) = ""
                    保険者マスタ(9, i) = ""
                    保険者マスタ(10, i) = ""
                    保険者マスタ(11, i) = myReader2("SEL")
                    保険者マスタ(12, i) = 0
                    保険者マスタ(13, i) = 0
                    保険者マスタ(14, i) = 0
                    ' OLDHCD and NEWHCD are copied only when they are not null; otherwise slots 15
                    ' and 16 stay Nothing after the ReDim.
                    If IsDBNull(myReader2("OLDHCD")) = False Then
                        保険者マスタ(15, i) = myReader2("OLDHCD")
                    End If
                    If IsDBNull(myReader2("NEWHCD")) = False Then
                        保険者マスタ(16, i) = myReader2("NEWHCD")
                    End If
                End While

            End If
            保険者マスタ_READ = True

        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " + ex.Message, ex)
        Finally
            If myReader2 IsNot Nothing Then myReader2.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Does nothing and always returns True.
    ''' </summary>
    Public Function ERRCD削() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Creates the connection object that every query method in this class uses through dbj, so
    ''' Open must be called before any of them. The gBack flag chooses the class. Connection
    ''' failures are rethrown with an "Open " prefix.
    ''' </summary>
    Public Function Open() As Boolean
        '保険者マスタを開く

        If gBack = True Then dbj = New OdbcDbIf2 Else dbj = New OdbcDbIf
        Open = False
        Try
            dbj.Connect()
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like Open but passes the given DSN to Connect.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean
        '保険者マスタを開く

        If gBack = True Then dbj = New OdbcDbIf2 Else dbj = New OdbcDbIf
        Open = False
        Try
            dbj.Connect(pDsn)
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Disconnects the connection, but disposes it only when gBack is False. A failure is rethrown
    ''' before ConFlg is cleared.
    ''' </summary>
    Public Function Close() As Boolean
        '保険者マスタを閉じる
        Close = False
        Try
            dbj.Disconnect()
            If gBack = False Then dbj.Dispose()
            ConFlg = False
            Close = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Deletes every row of CHERR and resets the in-memory error state: OUTCNT is set to -1 and
    ''' CHERRW to Nothing.
    ''' </summary>
    Public Function ERRW削() As Boolean
        '作業ファイルの消去
        Dim FncReturn As Boolean = False
        Dim sSQL As String = ""
        Try
            sSQL = "Delete From CHERR "
            dbj.ExecuteSql(sSQL)
            OUTCNT = -1
            CHERRW = Nothing
            FncReturn = True
        Catch ex As Exception
            Throw New Exception("ERRW削 " + ex.Message, ex)
        End Try
        Return FncReturn
    End Function

    ''' <summary>
    ''' Resets only the in-memory error state (OUTCNT and CHERRW) and leaves the CHERR table
    ''' untouched.
    ''' </summary>
    Public Function ERRW削2() As Boolean
        '作業ファイルの消去
        Dim FncReturn As Boolean = False

        Try
            OUTCNT = -1
            CHERRW = Nothing
            FncReturn = True
        Catch ex As Exception
            Throw New Exception("ERRW削2 " + ex.Message, ex)
        End Try
        Return FncReturn
    End Function


End Class
