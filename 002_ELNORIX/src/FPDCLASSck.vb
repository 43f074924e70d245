Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.Data
Imports System.DateTime


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Late-bound database interface created by Open. Every query helper below calls it with Option
    ''' Strict Off, so Open must run before any of them and Close must not run before Open.
    ''' </summary>
    Public DBC As Object

    ''' <summary>
    ''' Chooses which interface class Open constructs and whether Close disposes it. It must be set
    ''' before Open and left unchanged until Close, so that both make the same choice.
    ''' </summary>
    Public gBack As Boolean = False
    ''' <summary>
    ''' Set True only after a successful Connect, and back to False after Close.
    ''' </summary>
    Dim ConFlg As Boolean = False

    Public OUTCNT As Integer = 0                       '帳票Index

    ''' <summary>
    ''' Two-dimensional string tables: rows use the first index, and columns use the positions
    ''' listed for that table in FDWFLD. OBJ_SET can return CONTL, CONTLWK, 様式2M, 様式2MWK, 様式7M,
    ''' 様式7MWK, 繰入金額, 繰入金額WK, 繰入金額表WK and 保険者マスタ by name. NETWK, 入力WK and 読込選択表 are not reachable
    ''' that way.
    ''' </summary>
    Public CONTL(,) As String = Nothing
    Public CONTLWK(,) As String = Nothing
    Public NETWK(,) As String = Nothing
    Public 入力WK(,) As String = Nothing
    Public 様式2M(,) As String = Nothing
    Public 様式2MWK(,) As String = Nothing
    Public 様式7M(,) As String = Nothing
    Public 様式7MWK(,) As String = Nothing
    Public 繰入金額(,) As String = Nothing
    Public 繰入金額WK(,) As String = Nothing
    Public 繰入金額表WK(,) As String = Nothing
    Public 読込選択表(,) As String = Nothing
    Public 保険者マスタ(,) As String = Nothing


    Public CHKCNT As Integer = 0
    ''' <summary>
    ''' Field-definition table. Column 0 holds a table name and column 1 a comma-separated field
    ''' list, where each field's position is the column index into that table's array.
    ''' HYOU_SEARCH_FPD scans only rows 0 to 70.
    ''' </summary>
    Public FDWFLD(100, 5) As Object

    ''' <summary>
    ''' Builds the interface chosen by gBack and connects with its default settings. The result is
    ''' True, or an exception whose message is prefixed with "Open" and whose inner exception is the
    ''' original.
    ''' </summary>
    Public Function Open() As Boolean

        If gBack = True Then
            DBC = New OdbcDbIf2()
        Else
            DBC = New OdbcDbIf()
        End If

        Open = False
        Try
            DBC.Connect()
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as Open() except that the DSN passed in is handed to Connect.
    ''' </summary>
    Public Function Open(ByVal pDsn As String) As Boolean

        If gBack = True Then
            DBC = New OdbcDbIf2()
        Else
            DBC = New OdbcDbIf()
        End If

        Open = False
        Try
            DBC.Connect(pDsn)
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Disconnects, then disposes the interface only when gBack is False. It returns True or
    ''' throws, and needs DBC to have been set by Open.
    ''' </summary>
    Public Function Close() As Boolean

        Close = False
        Try
            DBC.Disconnect()
            If gBack = False Then DBC.Dispose()
            ConFlg = False
            Close = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

    End Function


    '---------------------------------------------------------
    'Fn          : Date Wareki(Add Used 
    'namespace   : ELNORIX.FPDCLASSck
    'Function    : 西暦に年･月･日のＩ／Ｆ　する処理
    'Arguments   :   pDate : 基準西暦(YYYYMMDD)
    '             :   KAZU : 年、月　日　数
    '             :   pYM  : 'Y'　年　　'M'　月　　'D'　日
    'Returns     : 計算した西暦(YYYY/MM/DD)
    'Date        : 2019/03/01
    '---------------------------------------------------------
    Public Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        ' An empty input comes back unchanged without being parsed.
        Dim wstr As String = pDate
        Try
            If pDate = "" Then
                HIdukeWA = wstr
                Exit Function
            End If
            ' Turns an eight-character YYYYMMDD value into YYYY/MM/DD so that DateTime.Parse can
            ' read it, e.g. "20190301" becomes "2019/03/01". Inputs of any other length go to
            ' Parse as they are.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim dT As DateTime = DateTime.Parse(pDate)

            ' pYM picks the unit. Any value other than Y, M or D leaves the date unchanged but
            ' still reformats it. KAZU is converted from string implicitly, for example "1" with
            ' "M" turns 2019/01/31 into 2019/02/28, because AddMonths clamps to the month's last
            ' day.
            If pYM = "Y" Then
                dT = dT.AddYears(KAZU)
            End If
            If pYM = "M" Then
                dT = dT.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                dT = dT.AddDays(CInt(KAZU))
            End If

            ' InvariantCulture keeps the slash separator whatever the current culture is.
            wstr = dT.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
            HIdukeWA = wstr

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns two spaces, the era name from GENGO, a space and a two-digit era year, or "" when no
    ''' GENGO row covers the date. The era year is the year of pDate minus the year of SDATE plus 1.
    ''' For example, with pDate "2019/05/01" and SDATE "20190501" that gives 2019 - 2019 + 1 = 01.
    ''' </summary>
    Public Function GetWareki(pDate As String) As String

        GetWareki = ""

        Dim wGENGO As String = ""
        Dim wNEN As String = ""
        ' Normalises the date to fixed-width yyyyMMdd, so comparing it with SDATE and EDATE as
        ' text follows date order.
        Dim wYMD As String = DateTime.Parse(pDate).ToString("yyyyMMdd")


        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        wSql = "Select * FROM GENGO Where SDATE <= '" & wYMD & "' AND EDATE >= '" & wYMD & "';"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
                myReader.Read()
                wGENGO = myReader("GENGO")
                wNEN = myReader("SDATE")

                wNEN = wNEN.Substring(0, 4)
                ' Reads the year from the first four characters of pDate itself, so pDate must
                ' start with a four-digit year even though Parse accepts other layouts.
                wNEN = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNEN) + 1).ToString("00")

                GetWareki = "  " & wGENGO & " " & wNEN
            End If
            myReader.Dispose()
            Exit Function

        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as GetWareki, but the result also carries the month.
    ''' </summary>
    Public Function GetWarekiYM(pDate As String) As String

        GetWarekiYM = ""

        Dim wGENGO As String = ""
        Dim wNEN As String = ""
        Dim wYMD As String = DateTime.Parse(pDate).ToString("yyyyMMdd")


        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        wSql = "Select * FROM GENGO Where SDATE <= '" & wYMD & "' AND EDATE >= '" & wYMD & "';"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
                myReader.Read()
                wGENGO = myReader("GENGO")
                wNEN = myReader("SDATE")

                wNEN = wNEN.Substring(0, 4)
                wNEN = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNEN) + 1).ToString("00")

                ' Appends characters 6 and 7 of pDate directly after the era year, so pDate must
                ' be laid out as yyyy/MM. For example, "2019/07/15" in an era starting in 2019
                ' ends in " 0107".
                GetWarekiYM = "  " & wGENGO & " " & wNEN & pDate.Substring(5, 2)

            End If
            Exit Function

        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills a template with the era data. The template is uppercased first, so lowercase tokens
    ''' work too. GG becomes the era name, JJ the two-digit era year, and MM and DD the zero-padded
    ''' month and day. ZM and ZD become the month and day padded with a space to two characters.
    ''' When no era row matches, the result is "".
    ''' </summary>
    Public Function GetWareki2(pDate As String, FMT As String) As String

        GetWareki2 = ""
        Dim wGENGO As String = ""
        Dim wNEN As String = ""
        Dim wYMD As String = ""
        Dim wFMT As String = ""
        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        wYMD = DateTime.Parse(pDate).ToString("yyyyMMdd")
        wFMT = FMT.ToUpper
        wSql = "Select * FROM GENGO Where SDATE <= '" & wYMD & "' AND EDATE >= '" & wYMD & "';"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
                myReader.Read()
                wGENGO = myReader("GENGO")
                wNEN = myReader("SDATE")

                wNEN = wNEN.Substring(0, 4)
                ' Holds the era year as a number converted back to a string. The two-digit
                ' formatting happens when JJ is replaced.
                wNEN = CInt(Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(wNEN) + 1)


                GetWareki2 = wFMT

                GetWareki2 = GetWareki2.Replace("GG", wGENGO)
                GetWareki2 = GetWareki2.Replace("JJ", Val(wNEN).ToString("00"))
                GetWareki2 = GetWareki2.Replace("MM", wYMD.Substring(4, 2))
                GetWareki2 = GetWareki2.Replace("DD", wYMD.Substring(6, 2))
                If wFMT.IndexOf("ZM") >= 0 Then
                    ' Val drops the leading zero, then the leading space and Right(…, 2) pad to
                    ' width two, e.g. "03" gives " 3" and "12" gives "12".
                    Dim wstr As String = " " & Val(wYMD.Substring(4, 2)).ToString()
                    wstr = Right(wstr, 2)
                    GetWareki2 = GetWareki2.Replace("ZM", wstr)
                End If
                If wFMT.IndexOf("ZD") >= 0 Then
                    Dim wstr As String = " " & Val(wYMD.Substring(6, 2)).ToString()
                    wstr = Right(wstr, 2)
                    GetWareki2 = GetWareki2.Replace("ZD", wstr)
                End If

            End If
            Exit Function

        Catch ex As Exception
            Throw New Exception("GetWarekiYM2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function
    Public Function DSPFLG(ByVal SRTWK As String(,), ByVal CNT As Integer) As String

        Dim FLG As Boolean = False

        Dim SortKeyM As Integer() = New Integer(2) {}
        Dim SortSeqM As Integer() = New Integer(2) {}
        Dim SortYMDM As Integer() = New Integer(2) {}
        Dim SortNumM As Integer() = New Integer(2) {}
        Dim SortKeyMWK As Integer() = New Integer(2) {}
        Dim SortSeqMWK As Integer() = New Integer(2) {}

        Return FLG
    End Function

    ''' <summary>
    ''' FDWKフィールドサーチ 
    ''' </summary>
    ''' <returns>int</returns>
    Public Function HYOU_SEARCH_FPD(ByVal MOTO As String, ByVal MOTO_POS As Integer, _
                                     ByVal SAKI As String, ByVal KEY_ITEM() As String) As Integer

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim OBJ_MOTO As Object = New Object()
        Dim OBJ_SAKI As Object = New Object()
        '位置を表わす配列領域（動的）
        Dim IM() As Integer = Nothing
        Dim IS_() As Integer = Nothing
        'フィールドをカンマで分割する配列領域（動的）
        Dim FIELD_ARRAY() As String = Nothing
        'SAKI用IMインデックス
        Dim IM_INDEX As Integer = -1
        Dim IS_INDEX As Integer = -1
        Dim SAKI_FIELDS As String = ""

        Dim ret As Integer = -1

        Try
            ' Each position array starts with one slot so ReDim Preserve can grow it. IM_INDEX and
            ' IS_INDEX at -1 mean that no key has been located yet.
            ReDim IM(0)
            ReDim IS_(0)
            ' Finds the MOTO row in FDWFLD. For each KEY_ITEM in order, it records that key's
            ' column position in MOTO's field list.
            For i = 0 To 70
                If FDWFLD(i, 0) = MOTO Then
                    SAKI_FIELDS = FDWFLD(i, 1)
                    '年度、年月項目は、一覧表別で呼び名が異なる
                    If MOTO = "SRTWK" Then
                        SAKI_FIELDS = SAKI_FIELDS.Replace("NENDO", "NENDO1")
                        SAKI_FIELDS = SAKI_FIELDS.Replace("年度", "NENDO")
                        SAKI_FIELDS = SAKI_FIELDS.Replace("TUKI", "TUKI1")
                        SAKI_FIELDS = SAKI_FIELDS.Replace("年月", "TUKI")
                    End If
                    FIELD_ARRAY = SAKI_FIELDS.Split(",")
                    '複数指定されて来た場合
                    For j = 0 To KEY_ITEM.Length - 1
                        For k As Integer = 0 To FIELD_ARRAY.Length - 1
                            ' Keys absent from the list are skipped without a slot, so IM and IS_
                            ' line up pairwise only when every key exists in both field lists.
                            ' Exit For keeps the first occurrence of a repeated field name.
                            If FIELD_ARRAY(k) = KEY_ITEM(j) Then
                                IM_INDEX = IM_INDEX + 1
                                ReDim Preserve IM(IM_INDEX)
                                IM(IM_INDEX) = k
                                Exit For
                            End If
                        Next
                    Next
                    ' Only the first FDWFLD row with this name is used.
                    Exit For
                End If
            Next

            ' Same collection for the SAKI table, which gives the column positions of the same
            ' keys there.
            For i = 0 To 70
                If FDWFLD(i, 0) = SAKI Then
                    FIELD_ARRAY = FDWFLD(i, 1).split(",")
                    For j = 0 To KEY_ITEM.Length - 1
                        For k As Integer = 0 To FIELD_ARRAY.Length - 1
                            If FIELD_ARRAY(k) = KEY_ITEM(j) Then
                                IS_INDEX = IS_INDEX + 1
                                ReDim Preserve IS_(IS_INDEX)
                                IS_(IS_INDEX) = k
                                Exit For
                            End If
                        Next
                    Next
                    Exit For
                End If
            Next

            ' Resolves both names to their arrays. A name that OBJ_SET does not know yields a
            ' plain Object, and indexing it then fails into the wrapped exception below.
            OBJ_MOTO = OBJ_SET(MOTO)
            OBJ_SAKI = OBJ_SET(SAKI)

            'サーチ
            Dim RET_STR As String = ""
            ' IM_INDEX is reused here to hold the matching row index in SAKI.
            IM_INDEX = -1
            ' Scans SAKI rows in order. A row matches when every key column equals the
            ' corresponding column of MOTO row MOTO_POS, and the first match ends the scan. When
            ' no key was found in SAKI (IS_INDEX is -1), the inner loop never runs, RET_STR stays
            ' "", and the result is -1.
            For i = 0 To OBJ_SAKI.GetLength(0) - 1
                RET_STR = ""
                For j = 0 To IS_INDEX
                    If OBJ_SAKI(i, IS_(j)) <> OBJ_MOTO(MOTO_POS, IM(j)) Then
                        RET_STR = ""
                        Exit For
                    Else
                        RET_STR = "1"
                        IM_INDEX = i
                    End If
                Next
                If RET_STR = "1" Then Exit For
            Next

            If RET_STR = "1" Then
                '見つかった
                ret = IM_INDEX
            End If

        Catch ex As Exception
            Throw New Exception("HYOU_SEARCH_FPD " & ex.Message, ex)
        End Try

        ' Row index in the SAKI table, or -1 when no row matched.
        Return ret '見つかったINDEX
    End Function

    ''' <summary>
    ''' Maps a table name to the class-level array field itself. Arrays are reference types, so
    ''' changes made through the result affect that field.
    ''' </summary>
    Private Function OBJ_SET(ByVal CNAME As String) As Object
        Dim OBJ As New Object()

        Select Case CNAME
            Case "保険者マスタ"
                OBJ = 保険者マスタ
            Case "CONTLWK"
                OBJ = CONTLWK
            Case "CONTL"
                OBJ = CONTL
            Case "様式2M"
                OBJ = 様式2M
            Case "様式2MWK"
                OBJ = 様式2MWK
            Case "様式7M"
                OBJ = 様式7M
            Case "様式7MWK"
                OBJ = 様式7MWK
            Case "繰入金額"
                OBJ = 繰入金額
            Case "繰入金額WK"
                OBJ = 繰入金額WK
            Case "繰入金額表WK"
                OBJ = 繰入金額表WK
        End Select

        Return OBJ

    End Function

    ''' <summary>
    ''' Runs SELECT pItem FROM pTable with an optional WHERE clause and returns the first row's
    ''' value as text. When there is no row, it returns "0" for numeric items and "" for others.
    ''' </summary>
    Public Function Refer(ByVal pTable As String, _
                          ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As String

        Dim wEOF As Boolean = False
        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim ds As New DataTable
        Dim wType As String
        Dim wNum As Boolean = False

        ' An item containing +, -, "* " or "/ " is treated as an expression. It is aliased "item"
        ' so that it can be read by name, and it counts as numeric without a schema lookup.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            wEOF = True
            wNum = True
            pItem += " As item"
        End If

        '参照SQL作成       
        wSql = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            wSql += " Where " & pCond
        End If
        wSql = wSql & ";"

        Try

            ' For a plain column, the schema row whose COLUMN_NAME equals the lowercased item
            ' decides the kind. Type names containing char, date or time mean text, and everything
            ' else means numeric. If no schema row matches, the item stays text.
            If wEOF = False Then
                ds = DBC.GetSchema(pTable.ToLower)

                For i As Integer = 0 To ds.Rows.Count - 1
                    If ds.Rows(i)("COLUMN_NAME").ToString = pItem.ToLower Then
                        wType = ds.Rows(i)("TYPE_NAME")                   ' Item Type

                        If wType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                           wType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                           wType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                           wType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                           wType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then               'Character
                            wNum = False
                        Else
                            wNum = True
                        End If
                        Exit For
                    End If
                Next i

            End If

            myReader = DBC.ExecuteSql2(wSql)

            ' Only the first row is read. GetValue applies the same "0" or "" rule when the value
            ' is NULL.
            If myReader.HasRows = True Then
                myReader.Read()
                If wEOF = True Then
                    Refer = GetValue(myReader, "item", wNum)
                Else
                    Refer = GetValue(myReader, pItem, wNum)
                End If
            Else
                If wNum = True Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If

        Catch ex As Exception
            ' The message is just "Refer", and the database error is kept as the inner exception.
            Throw New Exception("Refer", ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as Decimal. It gives 0 when there is no row or the
    ''' value is NULL. The value is converted implicitly, so a non-numeric result throws.
    ''' </summary>
    Public Function Refer2(ByVal pTable As String, _
                         ByVal pItem As String, _
                         Optional ByVal pCond As String = "") As Decimal

        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim ds As New DataTable
        Refer2 = 0
        ' The alias does not affect the result, because the value is read by ordinal 0.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            pItem += " As item"
        End If

        '参照SQL作成       
        wSql = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            wSql += " Where " & pCond
        End If
        wSql = wSql & ";"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
                myReader.Read()
                If Not myReader.IsDBNull(0) Then Refer2 = myReader(0)
            End If

            myReader.Dispose()

        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Looks the column up by name, where GetOrdinal throws if it is missing. NULL becomes "0" when
    ''' pNum is True and "" otherwise. Any other value is converted with ToString.
    ''' </summary>
    Public Function GetValue(ByVal myReader As OdbcDataReader, _
                            ByVal strName As String, _
                            ByVal pNum As Boolean) As String

        GetValue = ""

        Dim ix As Integer = 0
        ix = myReader.GetOrdinal(strName)

        If myReader.IsDBNull(ix) = True Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(ix).ToString
        End If

    End Function

    ''' <summary>
    ''' Strips trailing commas by walking back from the end while the character is a comma. For
    ''' example, "A,B,," gives "A,B", "" gives "", and ",," keeps its first comma and gives ",".
    ''' </summary>
    Private Function CNM_CUT(inSTR As String) As String
        Dim ix1 As Integer = 0
        Dim ix2 As Integer = inSTR.Length

        ix1 = inSTR.Length
        Do While (ix1 >= 1)
            ix2 = ix1

            Select Case Mid(inSTR, ix1, 1)
                Case ","
                Case Else
                    Exit Do
            End Select

            ix1 = ix1 - 1
        Loop

        CNM_CUT = Mid(inSTR, 1, ix2)

    End Function

    ''' <summary>
    ''' When pKbn is 1, the result is True if a row matches. For any other pKbn it is inverted, so
    ''' True means no row matches. The value is text compared in quotes.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As String, _
                          ByVal pTable As String, ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        '文字

        wSql = "SELECT " & pItem
        wSql = wSql & " FROM " & pTable
        ' A Nothing value is treated as empty, and single quotes are doubled so that the value
        ' stays inside the SQL string literal.
        wSql = wSql & " Where " & pItem & "= '" & If(pData, "").Replace("'", "''") & "'"

        If pCond <> "" Then
            wSql = wSql & " AND " & pCond
        End If
        wSql = wSql & ";"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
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
            ' Exit Function inside Try still runs Finally, so the reader is disposed on every
            ' path.
            Exit Function

        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same rule as the text overload, but the Long value is placed in the WHERE clause without
    ''' quotes.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Long, _
                          ByVal pTable As String, ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        '数値

        wSql = "SELECT " & pItem
        wSql = wSql & " FROM " & pTable
        wSql = wSql & " Where " & pItem & "= " & pData

        If pCond <> "" Then
            wSql = wSql & " AND " & pCond
        End If
        wSql = wSql & ";"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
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
            Exit Function

        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same rule again for a Decimal value. It is placed unquoted, using its implicit text
    ''' conversion under the current culture.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pData As Decimal, _
                          ByVal pTable As String, ByVal pItem As String, _
                          Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myReader As OdbcDataReader = Nothing
        Dim wSql As String = ""

        '小数点

        wSql = "SELECT " & pItem
        wSql = wSql & " FROM " & pTable
        wSql = wSql & " Where " & pItem & "= " & pData

        If pCond <> "" Then
            wSql = wSql & " AND " & pCond
        End If
        wSql = wSql & ";"

        Try
            myReader = DBC.ExecuteSql2(wSql)

            If myReader.HasRows = True Then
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
            Exit Function

        Catch ex As Exception
            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally
            If myReader IsNot Nothing Then myReader.Dispose()
        End Try

    End Function

End Class
