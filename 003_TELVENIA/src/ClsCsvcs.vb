' Wraps one database handle and provides lookup helpers and CSV exporters that run through it.
' Open must run first, because every query goes through DBC, and Close ends the connection. The
' era helpers turn a Gregorian date into an era name and era year using the GENGO table. Each
' exporter builds a filtered query and writes a quoted header, then writes one line per row,
' calling GetWareki2 for dates, Refer for the name from 保険者マスタ and CNM_CUT to trim trailing
' commas. OUTCNT counts the data lines of the latest export, and CHKCNT sums them across exports.
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Web

Public Class ClsCsvcs

    ''' <summary>
    ''' Declared without a type, so every call on it is late-bound and resolved at run time. Open
    ''' assigns it to whichever implementation gBack selects, and all query methods here go through
    ''' it.
    ''' </summary>
    Public DBC

    ''' <summary>
    ''' Must be set before Open, because Open reads it to choose the handle class. Close also reads
    ''' it to decide whether Dispose is called after Disconnect.
    ''' </summary>
    Public gBack As Boolean = False

    ''' <summary>
    ''' Set to True after a successful Connect and back to False after a successful Close.
    ''' </summary>
    Private ConFlg As Boolean = False
    '
    Public OUTCNT As Integer = 0
    ''' <summary>
    ''' No method of this class resets this, so it keeps adding up across every export until the
    ''' caller clears it.
    ''' </summary>
    Public CHKCNT As Integer = 0
    '
    Public FDWFLD(100, 5) As Object
    '
    '*******************************************************************************
    '機能：Connectメソッドを実行しデータベースをオープンする
    '
    '
    '返送値：True:データベースオープン成功
    '       False:データベースオープン失敗
    '
    '
    'データベースをオープンする
    Public Function Open() As Boolean
        ' Each call builds a new handle and overwrites DBC, so an earlier handle is not
        ' disconnected by this method.
        If gBack Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim myValue As Boolean = False

        Try
            ' A connect failure is rethrown with an "Open " prefix, so in practice the method
            ' returns True or throws and never returns False.
            DBC.Connect()

            ConFlg = True

            myValue = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return myValue

    End Function
    ''' <summary>
    ''' Same as the parameterless Open, except that the DSN string is handed to Connect.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean
        If gBack Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim myValue As Boolean = False

        Try
            DBC.Connect(pDsn)

            ConFlg = True

            myValue = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

        Return myValue

    End Function
    '*******************************************************************************
    '機能：Disconnectメソッドを実行しデータベースをクローズする
    '
    '
    '返送値：True:データベースクローズ成功
    '       False:データベースクローズ失敗
    '
    '
    'データベースをクローズする
    Public Function Close() As Boolean

        Dim myValue As Boolean = False

        Try
            ' Disconnect runs first, and Dispose follows only when gBack is False. Calling Close
            ' before Open fails on the late-bound call and is rethrown with a "Close " prefix.
            DBC.Disconnect()
            If Not gBack Then
                DBC.Dispose()
            End If

            ConFlg = False

            myValue = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

        Return myValue

    End Function

    ''' <summary>
    ''' Shifts pDate by KAZU years, months or days depending on pYM ("Y", "M" or "D"). Any other pYM
    ''' returns the parsed date unchanged. For example, "20240131" with "1" and "M" becomes
    ''' 2024/01/31, and AddMonths clamps it to 2024/02/29.
    ''' </summary>
    Public Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String

        Dim myDate As String = pDate

        Try
            ' An empty input comes back as-is, without parsing.
            If pDate = "" Then
                Return myDate
            End If
            ' An 8-character value is treated as yyyyMMdd and gets slashes inserted so Date.Parse
            ' can read it. Any other length goes to Date.Parse unchanged, so it must already be a
            ' format the current culture accepts.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim Mydt As DateTime = Date.Parse(pDate)
            If pYM = "Y" Then
                ' KAZU is a String and is converted implicitly here and for AddMonths, so
                ' non-numeric text throws and ends up in the wrapped exception.
                Mydt = Mydt.AddYears(KAZU)
            End If
            If pYM = "M" Then
                Mydt = Mydt.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                Mydt = Mydt.AddDays(CInt(KAZU))
            End If
            ' ToString with no format uses the current culture's general pattern, which includes
            ' the time of day, so the result is not in yyyyMMdd form.
            myDate = Mydt.ToString

            Return myDate

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Returns two spaces, the era name, a space and a two-digit era year. It returns "" when no
    ''' GENGO row covers the date.
    ''' </summary>
    Public Function GetWareki(pDate As String) As String

        Dim Wareki As String = ""
        Dim strGengo As String = ""
        Dim strNen As String

        Dim myINDATE As String
        ' The date is normalised to yyyyMMdd. The SDATE/EDATE range test then works as a plain
        ' string comparison, provided those columns hold the same fixed-width form.
        myINDATE = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        mySql = "Select * FROM GENGO Where SDATE <= '" & myINDATE & "' AND EDATE >= '" & myINDATE & "';"

        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                strGengo = myReader.Item("GENGO")
                strNen = myReader.Item("SDATE")
                strNen = strNen.Substring(0, 4)
                ' Era year = Gregorian year − SDATE year + 1. The Gregorian year comes from the
                ' first four characters of pDate, so pDate must start with a four-digit year.
                ' Example: pDate "2020/05/01" and SDATE "20190501" give 2020 − 2019 + 1 = 2,
                ' written "02".
                strNen = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(strNen) + 1).ToString("00")
                Wareki = "  " & strGengo & " " & strNen
            End If
            myReader.Dispose()
            Return Wareki

        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Works like GetWareki and then appends the month from pDate. Characters 5–6 are taken as the
    ''' month, which assumes a one-character separator after the year: "2020/03/15" gives "03" after
    ''' the era year.
    ''' </summary>
    Public Function GetWarekiYM(pDate As String) As String

        Dim Wareki As String = ""
        Dim strGengo As String = ""
        Dim strNen As String

        Dim myINDATE As String
        myINDATE = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        mySql = "Select * FROM GENGO Where SDATE <= '" & myINDATE & "' AND EDATE >= '" & myINDATE & "';"

        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                strGengo = myReader.Item("GENGO")
                strNen = myReader.Item("SDATE")
                strNen = strNen.Substring(0, 4)
                strNen = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(strNen) + 1).ToString("00")
                Wareki = "  " & strGengo & " " & strNen & pDate.Substring(5, 2)
            End If
            Return Wareki

        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Builds the result from a format template. GG becomes the era name, JJ the two-digit era
    ''' year, MM and DD the zero-padded month and day, and ZM and ZD the month and day padded with a
    ''' leading space. It returns "" when no GENGO row matches.
    ''' </summary>
    Public Function GetWareki2(pDate As String, FMT As String) As String

        Dim Wareki As String = ""
        Dim strGengo As String = ""
        Dim strNen As String
        Dim MyYMD As String = ""
        Dim MyFMT As String = ""

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        MyYMD = DateTime.Parse(pDate).ToString("yyyyMMdd")
        ' The template is upper-cased first, so lower-case tokens also work. For example, "ggJJ年度"
        ' becomes "GGJJ年度" before the replacements run.
        MyFMT = FMT.ToUpper

        mySql = "Select * FROM GENGO Where SDATE <= '" & MyYMD & "' AND EDATE >= '" & MyYMD & "';"

        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                strGengo = myReader.Item("GENGO")
                strNen = myReader.Item("SDATE")
                strNen = strNen.Substring(0, 4)
                ' The era year comes from pDate's first four characters, but the month and day
                ' below come from the parsed MyYMD. Both sources must describe the same date.
                strNen = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(strNen) + 1
                '
                Wareki = MyFMT
                ' Replacements run in a fixed order (GG, JJ, MM, DD, then ZM and ZD), and each one
                ' scans the text left by the previous replacements.
                Wareki = Wareki.Replace("GG", strGengo)
                Wareki = Wareki.Replace("JJ", Val(strNen).ToString("00"))
                Wareki = Wareki.Replace("MM", MyYMD.Substring(4, 2))
                Wareki = Wareki.Replace("DD", MyYMD.Substring(6, 2))
                If MyFMT.IndexOf("ZM") >= 0 Then
                    ' Month "03" becomes Val 3, then " 3", and Right keeps " 3". Month "11"
                    ' becomes " 11", and Right keeps "11". The field is therefore always two
                    ' characters wide, padded with a space instead of a zero.
                    Dim tmpSTR As String = " " & Val(MyYMD.Substring(4, 2)).ToString
                    tmpSTR = Right(tmpSTR, 2)
                    Wareki = Wareki.Replace("ZM", tmpSTR)
                End If
                If MyFMT.IndexOf("ZD") >= 0 Then
                    Dim tmpSTR As String = " " & Val(MyYMD.Substring(6, 2)).ToString
                    tmpSTR = Right(tmpSTR, 2)
                    Wareki = Wareki.Replace("ZD", tmpSTR)
                End If
            End If
            Return Wareki

        Catch ex As Exception
            Throw New Exception("GetWarekiYM2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    Public Function DSPFLG(SRTWK As String(,), CNT As Integer) As String

        Dim STS As Boolean = False

        Dim ANS(2) As Integer
        Dim FRCnt(2) As Integer
        Dim LTcnt(2) As Integer
        Dim MiCnt(2) As Integer
        Dim KCCnt(2) As Integer
        Dim GWCnt(2) As Integer

        Return STS

    End Function

    ''' <summary>
    ''' Returns the first row's value of pItem from pTable, optionally filtered by pCond, as a
    ''' string. When there is no row or the value is null, numeric columns give "0" and text or date
    ''' columns give "".
    ''' </summary>
    Public Function Refer(pTable As String, pItem As String, Optional pCond As String = "") As String

        Dim strValue As String = ""
        Dim complexitem As Boolean = False

        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""

        Dim myDt As New DataTable
        Dim strType As String
        Dim wFlg As Boolean = False

        '複合
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            complexitem = True
            wFlg = True
            pItem = pItem & " As item" '固定
        End If

        mySql = "SELECT " & pItem & " FROM " & pTable

        If pCond <> "" Then
            mySql = mySql & " Where " & pCond
        End If
        mySql = mySql & ";"

        Try

            If Not complexitem Then
                ' Only a plain column goes through the schema lookup. The lower-cased table name
                ' is passed, and each COLUMN_NAME is compared with the lower-cased pItem. If no
                ' column matches, wFlg stays False and the value is handled as text.
                myDt = DBC.GetSchema(pTable.ToLower)
                For ix As Integer = 0 To myDt.Rows.Count - 1
                    If myDt.Rows(ix)("COLUMN_NAME").ToString = pItem.ToLower Then
                        strType = myDt.Rows(ix)("TYPE_NAME")
                        ' Any type whose name contains char, date or time is text-like, so its
                        ' empty default is "". Every other type, such as integer or decimal,
                        ' defaults to "0".
                        If strType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 _
                        Or strType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            wFlg = False
                        Else
                            wFlg = True
                        End If
                        Exit For
                    End If
                Next
            End If

            myReader = DBC.ExecuteSql2(mySql)

            If myReader.HasRows Then
                myReader.Read()
                If complexitem Then
                    ' An expression is read back through its fixed alias, because the reader has
                    ' no column named after the expression itself.
                    strValue = GetValue(myReader, "item", wFlg)
                Else
                    strValue = GetValue(myReader, pItem, wFlg)
                End If
            Else
                ' With no rows, the same defaults apply as GetValue uses for a null value.
                If wFlg Then
                    strValue = "0"
                Else
                    strValue = ""
                End If
            End If
            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer", ex)
        End Try

        Return strValue

    End Function
    ''' <summary>
    ''' Returns column 0 of the first row as a Decimal. It returns 0 when there is no row or the
    ''' value is null. A value that cannot convert to Decimal throws, and the error is rethrown with
    ''' a "Refer2 " prefix.
    ''' </summary>
    Public Function Refer2(pTable As String, pItem As String, Optional pCond As String = "") As Decimal
        '
        Refer2 = 0
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        Dim myDt As New DataTable
        '
        '複合
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            pItem = pItem & " As item" '固定
        End If
        mySql = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            mySql = mySql & " Where " & pCond
        End If
        mySql = mySql & ";"
        '
        Try
            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
                ' The assignment converts the value implicitly to Decimal.
                If Not myReader.IsDBNull(0) Then Refer2 = myReader.Item(0)
            End If
            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks the column up by name. A null value gives "0" when pNum is set and "" otherwise. Any
    ''' other value is turned into a string with its ToString method.
    ''' </summary>
    Public Function GetValue(ByVal myReader As System.Data.Odbc.OdbcDataReader, ByVal strName As String, ByVal pNum As Boolean) As String
        Dim strValue As String = ""
        Dim lngOrd As Integer = 0

        lngOrd = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(lngOrd) Then
            If pNum Then
                strValue = "0"
            Else
                strValue = ""
            End If
        Else
            strValue = myReader.GetValue(lngOrd).ToString
        End If

        Return strValue
    End Function
    ''' <summary>
    ''' Accepts integer-style text only (optional sign and surrounding whitespace) and writes it
    ''' back in invariant form, so "012" becomes "12" and " 7 " becomes "7". Text such as "1.5" or
    ''' "" throws FormatException. In the exporters that happens while the query is being built,
    ''' before the output file is opened.
    ''' </summary>
    Private Function ToSqlNumber(pValue As String) As String
        Return Decimal.Parse(pValue, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Removes every trailing comma. Example: "a,b,," scans back from position 5 past two commas to
    ''' "b" at position 3 and returns "a,b". A string made only of commas keeps its first comma, and
    ''' "" returns "".
    ''' </summary>
    Private Function CNM_CUT(inSTR As String) As String
        '
        Dim WP As Integer = 0
        Dim HP As Integer = inSTR.Length
        Dim LineX As String
        '
        WP = inSTR.Length
        '
        While WP >= 1
            HP = WP
            LineX = Mid(inSTR, WP, 1)
            If LineX = "," Then
                WP = WP - 1
            Else
                Exit While
            End If
        End While
        '
        Return Mid(inSTR, 1, HP)
        '
    End Function

    ''' <summary>
    ''' With pKbn = 1, returns True when a row has pItem equal to pData (plus pCond if given). With
    ''' any other pKbn the result is inverted, so for example pKbn = 0 with no match returns True.
    ''' This overload quotes pData, turns Nothing into "" and doubles single quotes.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        mySql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= '" & If(pData, "").Replace("'", "''") & "'"
        If pCond <> "" Then
            mySql = mySql & " AND " & pCond
        End If
        mySql = mySql & ";"

        Try

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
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

        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Same rule as the string overload, but the number is placed in the query unquoted.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As Long, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        mySql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            mySql = mySql & " AND " & pCond
        End If
        mySql = mySql & ";"
        '
        Try

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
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

        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Same rule again for a Decimal, also placed unquoted.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pData As Decimal, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        mySql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & "= " & pData
        If pCond <> "" Then
            mySql = mySql & " AND " & pCond
        End If
        mySql = mySql & ";"
        '
        Try

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                myReader.Read()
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

        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Writes the 繰入金額S rows for one year and prefecture to a CSV file. g選択 = 0 keeps the single
    ''' 保険者番号 given. g選択 = 1 keeps every insurer whose 保険者マスタ row has SEL = 1. Returns True when it
    ''' finishes; any failure is rethrown.
    ''' </summary>
    Public Function 産繰入金額CSV出力(ByVal g選択 As Integer, ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.S011 As tb1_S011"
        mySql = mySql & ",tb1.S012 As tb1_S012"
        mySql = mySql & ",tb1.S014 As tb1_S014"
        mySql = mySql & ",tb1.S015 As tb1_S015"
        mySql = mySql & ",tb1.S017 As tb1_S017"
        mySql = mySql & ",tb1.S018 As tb1_S018"
        mySql = mySql & ",tb1.S021 As tb1_S021"
        mySql = mySql & ",tb1.S022 As tb1_S022"
        mySql = mySql & ",tb1.S024 As tb1_S024"
        mySql = mySql & ",tb1.S025 As tb1_S025"
        mySql = mySql & ",tb1.S027 As tb1_S027"
        mySql = mySql & ",tb1.S028 As tb1_S028"
        mySql = mySql & ",tb1.S031 As tb1_S031"
        mySql = mySql & ",tb1.S032 As tb1_S032"
        mySql = mySql & ",tb1.S033 As tb1_S033"
        mySql = mySql & ",tb1.S034 As tb1_S034"
        mySql = mySql & ",tb1.S035 As tb1_S035"
        mySql = mySql & ",tb1.S036 As tb1_S036"
        mySql = mySql & ",tb1.S037 As tb1_S037"
        mySql = mySql & ",tb1.S038 As tb1_S038"
        mySql = mySql & ",tb1.S039 As tb1_S039"
        mySql = mySql & ",tb1.S041 As tb1_S041"
        mySql = mySql & ",tb1.S051 As tb1_S051"
        mySql = mySql & " from 繰入金額S As tb1 "
        ' The choice is made inside SQL by inserting g選択 as a literal. For example, g選択 = 1 yields
        ' "(1=0 and …) or (1=1 and …)", so only the SEL branch can be true.
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        産繰入金額CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Opened with append off, so any existing file is overwritten. The writer is created
        ' before the Try block, so a bad path throws before the header is written or the query
        ' runs.
        Dim writer As New StreamWriter(pPATH, False, enc)

        ' Stays True until the writer closes normally inside Try, so Finally closes it only after
        ' a failure.
        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            ' The header has 4 fixed columns plus 23 code columns, matching the 27 fields each
            ' data line starts with.
            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            sHeader = sHeader & "," & """" & "#014" & """"
            sHeader = sHeader & "," & """" & "#015" & """"
            sHeader = sHeader & "," & """" & "#017" & """"
            sHeader = sHeader & "," & """" & "#018" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            sHeader = sHeader & "," & """" & "#022" & """"
            sHeader = sHeader & "," & """" & "#024" & """"
            sHeader = sHeader & "," & """" & "#025" & """"
            sHeader = sHeader & "," & """" & "#027" & """"
            sHeader = sHeader & "," & """" & "#028" & """"
            sHeader = sHeader & "," & """" & "#031" & """"
            sHeader = sHeader & "," & """" & "#032" & """"
            sHeader = sHeader & "," & """" & "#033" & """"
            sHeader = sHeader & "," & """" & "#034" & """"
            sHeader = sHeader & "," & """" & "#035" & """"
            sHeader = sHeader & "," & """" & "#036" & """"
            sHeader = sHeader & "," & """" & "#037" & """"
            sHeader = sHeader & "," & """" & "#038" & """"
            sHeader = sHeader & "," & """" & "#039" & """"
            sHeader = sHeader & "," & """" & "#041" & """"
            sHeader = sHeader & "," & """" & "#051" & """"

            writer.WriteLine(sHeader)
            ' Reset here so that the header line is not counted.
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    ' A year row equal to "2019/01/01" gets 5 months added, so the era lookup uses
                    ' 2019/06/01 instead. All other rows are looked up on their own date.
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    ' Numbers are zero-padded by Val and a fixed format: prefecture 7 becomes "07"
                    ' and insurer 12 becomes "012".
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    ' Amount columns are written unquoted, in the string form of each value.
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S011")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S012")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S014")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S015")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S017")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S018")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S021")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S022")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S024")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S025")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S027")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S028")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S031")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S032")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S033")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S034")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S035")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S036")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S037")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S038")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S039")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S041")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S051")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            Throw New Exception("産繰入金額CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            ' Runs even after an exception. A file with no data lines is deleted. Otherwise this
            ' export's count is added to CHKCNT, for example 3 lines add 3. A failure after some
            ' rows keeps the partial file.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        産繰入金額CSV出力 = True

    End Function

    ''' <summary>
    ''' Same flow as the 繰入金額S export, reading 様式2S. Text fields are quoted only when non-null and
    ''' non-empty, and S013 is written as an era date.
    ''' </summary>
    Public Function 産2CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.S011 As tb1_S011"
        mySql = mySql & ",tb1.S012 As tb1_S012"
        mySql = mySql & ",tb1.S013 As tb1_S013"
        mySql = mySql & ",tb1.S017 As tb1_S017"
        mySql = mySql & ",tb1.S018 As tb1_S018"
        mySql = mySql & ",tb1.S019 As tb1_S019"
        mySql = mySql & ",tb1.S020 As tb1_S020"
        mySql = mySql & ",tb1.S021 As tb1_S021"
        mySql = mySql & ",tb1.S031 As tb1_S031"
        mySql = mySql & ",tb1.S032 As tb1_S032"
        mySql = mySql & " from 様式2S As tb1 "
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        産2CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, False, enc)

        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            ' One header cell covers three codes and matches the single S013 date field, keeping
            ' the header at 14 columns like the data lines.
            sHeader = sHeader & "," & """" & "#013 #014 #015" & """"
            sHeader = sHeader & "," & """" & "#017" & """"
            sHeader = sHeader & "," & """" & "#018" & """"
            sHeader = sHeader & "," & """" & "#019" & """"
            sHeader = sHeader & "," & """" & "#020" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            sHeader = sHeader & "," & """" & "#031" & """"
            sHeader = sHeader & "," & """" & "#032" & """"

            writer.WriteLine(sHeader)
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    ' A null or empty value becomes an empty, unquoted field. Otherwise the value
                    ' is wrapped in double quotes. Length is resolved at run time, so the column
                    ' must hold text.
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S011")) AndAlso myReader.Item("tb1_S011").Length > 0, """" & myReader.Item("tb1_S011") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S012")) AndAlso myReader.Item("tb1_S012").Length > 0, """" & myReader.Item("tb1_S012") & """", "")
                    ' "ggJJ年ZM月ZD日" is upper-cased to "GGJJ年ZM月ZD日". For 2020/03/05 with a GENGO
                    ' row starting in 2019, this gives the era name, then "02年 3月 5日".
                    If Not IsDBNull(myReader.Item("tb1_S013")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_S013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        ' A null date is written as a blank template with the same layout, so the
                        ' column always holds a quoted value.
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S017")) AndAlso myReader.Item("tb1_S017").Length > 0, """" & myReader.Item("tb1_S017") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S018")) AndAlso myReader.Item("tb1_S018").Length > 0, """" & myReader.Item("tb1_S018") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S019")) AndAlso myReader.Item("tb1_S019").Length > 0, """" & myReader.Item("tb1_S019") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S020")) AndAlso myReader.Item("tb1_S020").Length > 0, """" & myReader.Item("tb1_S020") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S021")) AndAlso myReader.Item("tb1_S021").Length > 0, """" & myReader.Item("tb1_S021") & """", "")
                    ' These two columns are written unquoted, in the string form of each value.
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S031")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S032")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            Throw New Exception("産2CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        産2CSV出力 = True

    End Function

    ''' <summary>
    ''' Same flow as the 様式2S export, reading 様式7S. S031 is also rendered as an era date, and
    ''' S034–S037 are written unquoted.
    ''' </summary>
    Public Function 産7CSV出力(g選択 As Integer, pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        '
        Dim myReader As OdbcDataReader = Nothing
        Dim mySql As String = ""
        '
        Dim CSVLINE As String = ""
        '
        '////////////////////////////////////////////////////////////////////////////////
        '
        mySql = "select "
        mySql = mySql & " tb1.年度 As tb1_年度"
        mySql = mySql & ",tb1.都道府県番号 As tb1_都道府県番号"
        mySql = mySql & ",tb1.保険者番号 As tb1_保険者番号"
        mySql = mySql & ",tb1.S011 As tb1_S011"
        mySql = mySql & ",tb1.S012 As tb1_S012"
        mySql = mySql & ",tb1.S013 As tb1_S013"
        mySql = mySql & ",tb1.S017 As tb1_S017"
        mySql = mySql & ",tb1.S018 As tb1_S018"
        mySql = mySql & ",tb1.S019 As tb1_S019"
        mySql = mySql & ",tb1.S020 As tb1_S020"
        mySql = mySql & ",tb1.S021 As tb1_S021"
        mySql = mySql & ",tb1.S031 As tb1_S031"
        mySql = mySql & ",tb1.S034 As tb1_S034"
        mySql = mySql & ",tb1.S035 As tb1_S035"
        mySql = mySql & ",tb1.S036 As tb1_S036"
        mySql = mySql & ",tb1.S037 As tb1_S037"
        mySql = mySql & " from 様式7S As tb1 "
        mySql = mySql & " where tb1.年度='" & If(pﾈﾝﾄﾞ, "").Replace("'", "''") & "'   and   tb1.都道府県番号=" & ToSqlNumber(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   ((" & g選択 & "=0   and   tb1.保険者番号=" & ToSqlNumber(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ")  or  (" & g選択 & "=1 and   (select SEL from 保険者マスタ where TCD=tb1.都道府県番号   and   HCD=tb1.保険者番号)=1)) "
        mySql = mySql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        産7CSV出力 = False

        '②出力準備
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New StreamWriter(pPATH, False, enc)

        Dim OutP As Boolean = True


        Try

            '③ヘッダー
            Dim sHeader As String = ""

            sHeader = sHeader & """" & "年度" & """"
            sHeader = sHeader & "," & """" & "都道府県番号" & """"
            sHeader = sHeader & "," & """" & "市町村番号" & """"
            sHeader = sHeader & "," & """" & "市町村名" & """"
            '
            sHeader = sHeader & "," & """" & "#011" & """"
            sHeader = sHeader & "," & """" & "#012" & """"
            sHeader = sHeader & "," & """" & "#013 #014 #015" & """"
            sHeader = sHeader & "," & """" & "#017" & """"
            sHeader = sHeader & "," & """" & "#018" & """"
            sHeader = sHeader & "," & """" & "#019" & """"
            sHeader = sHeader & "," & """" & "#020" & """"
            sHeader = sHeader & "," & """" & "#021" & """"
            ' One header cell covers three codes and matches the single S031 date field that
            ' follows S021.
            sHeader = sHeader & "," & """" & "#031 #032 #033" & """"
            sHeader = sHeader & "," & """" & "#034" & """"
            sHeader = sHeader & "," & """" & "#035" & """"
            sHeader = sHeader & "," & """" & "#036" & """"
            sHeader = sHeader & "," & """" & "#037" & """"

            writer.WriteLine(sHeader)
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(mySql)
            If myReader.HasRows Then
                While myReader.Read

                    'ﾀｲﾄﾙ
                    Dim wNendo As Date = myReader.Item("tb1_年度")
                    CSVLINE = ""
                    If myReader.Item("tb1_年度") = "2019/01/01" Then
                        CSVLINE = CSVLINE & """" & GetWareki2(DateAdd("M", 5, myReader.Item("tb1_年度")), "ggJJ年度") & """"
                    Else
                        CSVLINE = CSVLINE & """" & GetWareki2(myReader.Item("tb1_年度"), "ggJJ年度") & """"
                    End If

                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_都道府県番号")).ToString("00")
                    CSVLINE = CSVLINE & "," & Val(myReader.Item("tb1_保険者番号")).ToString("000")
                    '市町村名取得行
                    CSVLINE = CSVLINE & "," & """" & Refer("保険者マスタ", "HNM", "TCD=" & myReader.Item("tb1_都道府県番号") & " AND " & "HCD" & "=" & myReader.Item("tb1_保険者番号")) & """"
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S011")) AndAlso myReader.Item("tb1_S011").Length > 0, """" & myReader.Item("tb1_S011") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S012")) AndAlso myReader.Item("tb1_S012").Length > 0, """" & myReader.Item("tb1_S012") & """", "")
                    If Not IsDBNull(myReader.Item("tb1_S013")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_S013"), "ggJJ年ZM月ZD日") & """"
                    Else
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S017")) AndAlso myReader.Item("tb1_S017").Length > 0, """" & myReader.Item("tb1_S017") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S018")) AndAlso myReader.Item("tb1_S018").Length > 0, """" & myReader.Item("tb1_S018") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S019")) AndAlso myReader.Item("tb1_S019").Length > 0, """" & myReader.Item("tb1_S019") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S020")) AndAlso myReader.Item("tb1_S020").Length > 0, """" & myReader.Item("tb1_S020") & """", "")
                    CSVLINE = CSVLINE & "," & If(Not IsDBNull(myReader.Item("tb1_S021")) AndAlso myReader.Item("tb1_S021").Length > 0, """" & myReader.Item("tb1_S021") & """", "")
                    ' Same null rule as S013: either an era date, or the blank template when the
                    ' value is null.
                    If Not IsDBNull(myReader.Item("tb1_S031")) Then
                        CSVLINE = CSVLINE & "," & """" & GetWareki2(myReader.Item("tb1_S031"), "ggJJ年ZM月ZD日") & """"
                    Else
                        CSVLINE = CSVLINE & "," & """" & "　　  年  月  日" & """"
                    End If
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S034")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S035")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S036")
                    CSVLINE = CSVLINE & "," & myReader.Item("tb1_S037")
                    '
                    writer.WriteLine(CNM_CUT(CSVLINE))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            writer.Close()
            OutP = False
            '
        Catch ex As Exception
            ' Errors from this export are rethrown with this prefix, not the method's own name.
            Throw New Exception("基7CSV出力 " & ex.Message, ex)
        Finally

            If OutP Then writer.Close()

            ' Same cleanup rule as the other exports: a file with no data lines is deleted,
            ' otherwise OUTCNT is added to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

        産7CSV出力 = True

    End Function

End Class
