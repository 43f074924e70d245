Imports System.Data
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Typed as Object, so every call made through it (Connect, Disconnect, Dispose, ExecuteSql2,
    ''' GetSchema) is resolved at run time. Open assigns it, so every query method in this class
    ''' needs a prior successful Open.
    ''' </summary>
    Public DBC As Object
    ''' <summary>
    ''' Read by Open to choose between OdbcDbIf2 (True) and OdbcDbIf (False), and by Close to decide
    ''' whether to dispose. It must therefore be set before Open and left unchanged until Close.
    ''' </summary>
    Public gBack As Boolean = False
    ''' <summary>
    ''' Set to True only after Connect returns without an exception, and back to False after Close
    ''' disconnects.
    ''' </summary>
    Private ConFlg As Boolean = False

    Public OUTCNT As Integer = 0

    ''' <summary>
    ''' The in-memory tables below are two-dimensional string arrays: the first index is the row and
    ''' the second is the column. Their column order is described by the comma-separated field list
    ''' in FDWFLD under the same name. Only the names handled in OBJ_SET can be used as MOTO or SAKI
    ''' in HYOU_SEARCH_FPD.
    ''' </summary>
    Public CONTL(,) As String = Nothing
    Public CONTLWK(,) As String = Nothing
    Public NETWK(,) As String = Nothing
    Public 入力WK(,) As String = Nothing
    Public 様式2S(,) As String = Nothing
    Public 様式2SWK(,) As String = Nothing
    Public 様式7S(,) As String = Nothing
    Public 様式7SWK(,) As String = Nothing
    Public 繰入金額S(,) As String = Nothing
    Public 繰入金額SWK(,) As String = Nothing
    Public 繰入金額表SW(,) As String = Nothing
    Public 読込選択表(,) As String = Nothing
    Public 保険者マスタ(,) As String = Nothing

    Public CHKCNT As Integer = 0
    ''' <summary>
    ''' Declared without a type, so its cells are Object. HYOU_SEARCH_FPD reads column 0 as a table
    ''' name and column 1 as that table's comma-separated field list, and it scans only rows 0 to
    ''' 70.
    ''' </summary>
    Public FDWFLD(100, 5)

    ''' <summary>
    ''' Either returns True or throws. A connection failure is rethrown with "Open " in front of the
    ''' original message and the original kept as the inner exception, so the False path is never
    ''' returned.
    ''' </summary>
    Function Open() As Boolean
        If (gBack = True) Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim res As Boolean = False
        Try
            DBC.Connect()
            ConFlg = True
            res = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Same as the parameterless Open, except that the DSN text is handed to Connect. A new
    ''' interface object replaces any previous DBC reference.
    ''' </summary>
    Function Open(pDsn As String) As Boolean
        If (gBack = True) Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        Dim res As Boolean = False
        Try
            DBC.Connect(pDsn)
            ConFlg = True
            res = True
        Catch ex As Exception
            Throw New Exception("Open " + ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Disconnects first, then disposes only when gBack is False; the OdbcDbIf2 object is
    ''' disconnected but not disposed. If Open never ran, DBC is Nothing, and the failure is
    ''' rethrown with the "Close " prefix.
    ''' </summary>
    Function Close() As Boolean
        Dim res As Boolean = False
        Try
            DBC.Disconnect()
            If gBack = False Then
                DBC.Dispose()
            End If
            ConFlg = False
            res = True
        Catch ex As Exception
            Throw New Exception("Close " + ex.Message, ex)
        End Try
        Close = res
    End Function

    ''' <summary>
    ''' Shifts a date by KAZU years, months or days, chosen by pYM "Y", "M" or "D". Any other pYM
    ''' leaves the date unchanged but still reformats it. An empty pDate is returned as is. An
    ''' 8-character pDate is read as yyyyMMdd and split 4/2/2 with slashes so DateTime.Parse can
    ''' read it. The result comes from DateTime.ToString(), so it uses the current culture's
    ''' date-and-time format, not the input layout.
    ''' </summary>
    Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        HIdukeWA = pDate
        Try
            If pDate = "" Then
                Exit Function
            End If
            If Len(pDate) = 8 Then
                Dim w1, w2, w3 As String
                w1 = Mid(pDate, 1, 4)
                w2 = Mid(pDate, 5, 2)
                w3 = Mid(pDate, 7, 2)
                pDate = w1 + "/" + w2 + "/" + w3
            End If
            Dim Hiduke = DateTime.Parse(pDate)
            If pYM = "Y" Then
                ' KAZU is a string and is converted implicitly here and for AddMonths, but with
                ' CInt for days; a non-numeric KAZU throws and is wrapped. AddMonths clamps to the
                ' last valid day, so the 31st plus one month lands on the 30th or earlier.
                Hiduke = Hiduke.AddYears(KAZU)
            End If
            If pYM = "M" Then
                Hiduke = Hiduke.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                Hiduke = Hiduke.AddDays(CInt(KAZU))
            End If
            HIdukeWA = Hiduke.ToString()
        Catch ex As Exception
            Throw New Exception("HizukeWa " + ex.Message, ex)
        Finally
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Returns two spaces, the GENGO name, a space and a two-digit era year, or "" when no GENGO
    ''' row covers the date. pDate must be accepted by DateTime.Parse and must begin with a
    ''' four-digit year, because the year is taken from its first four characters.
    ''' </summary>
    Function GetWareki(pDate As String) As String
        GetWareki = ""
        Dim Wareki As String = ""
        Dim NENNEN As String
        Dim strDate As String = DateTime.Parse(pDate).ToString("yyyyMMdd")
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        ' SDATE and EDATE are compared as text against yyyyMMdd, so the range test relies on both
        ' columns holding the same fixed-width digits, where text order equals date order.
        strSQL = "Select * FROM GENGO Where SDATE <= '" + strDate + "' AND EDATE >= '" + strDate + "';"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                Wareki = CmReader("GENGO")
                NENNEN = CmReader("SDATE")
                NENNEN = NENNEN.Substring(0, 4)
                ' Era year = input year − SDATE year + 1, padded to two digits. For example, an
                ' SDATE starting with 2000 and an input year of 2004 give 2004 − 2000 + 1 = 5,
                ' shown as "05".
                NENNEN = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(NENNEN) + 1).ToString("00")
                GetWareki = "  " + Wareki + " " + NENNEN
            End If
            CmReader.Dispose()
        Catch ex As Exception
            Throw New Exception("GetWareki " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Same lookup and era-year arithmetic as GetWareki, with two characters appended from index 5
    ''' of pDate. Those are the month only when pDate is in a separated form such as yyyy/MM/dd with
    ''' a two-digit month.
    ''' </summary>
    Function GetWarekiYM(pDate As String) As String
        GetWarekiYM = ""
        Dim Wareki As String = ""
        Dim NENNEN As String
        Dim strDate As String = DateTime.Parse(pDate).ToString("yyyyMMdd")
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "Select * FROM GENGO Where SDATE <= '" + strDate + "' AND EDATE >= '" + strDate + "';"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                Wareki = CmReader("GENGO")
                NENNEN = CmReader("SDATE")
                NENNEN = NENNEN.Substring(0, 4)
                NENNEN = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(NENNEN) + 1).ToString("00")
                GetWarekiYM = "  " + Wareki + " " + NENNEN + pDate.Substring(5, 2)
            End If
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Fills a template after uppercasing it, so literal letters in FMT come out uppercase. GG
    ''' becomes the era name, JJ the two-digit era year, MM and DD the zero-padded month and day,
    ''' and ZM and ZD the space-padded month and day. If no era matches, the result is "".
    ''' </summary>
    Function GetWareki2(pDate As String, FMT As String) As String
        GetWareki2 = ""
        Dim Wareki As String = ""
        Dim NENNEN As String
        Dim strDate As String = ""
        Dim strFMT As String = ""
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strDate = DateTime.Parse(pDate).ToString("yyyyMMdd")
        strFMT = FMT.ToUpper
        strSQL = "Select * FROM GENGO Where SDATE <= '" + strDate + "' AND EDATE >= '" + strDate + "';"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                Wareki = CmReader("GENGO")
                NENNEN = CmReader("SDATE")
                NENNEN = NENNEN.Substring(0, 4)
                NENNEN = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(NENNEN) + 1)
                GetWareki2 = strFMT
                GetWareki2 = GetWareki2.Replace("GG", Wareki)
                ' MM and DD are replaced before ZM and ZD. A template such as "GGJJ.ZM.ZD"
                ' therefore keeps its Z tokens intact until the blocks below handle them.
                GetWareki2 = GetWareki2.Replace("JJ", Val(NENNEN).ToString("00"))
                GetWareki2 = GetWareki2.Replace("MM", strDate.Substring(4, 2))
                GetWareki2 = GetWareki2.Replace("DD", strDate.Substring(6, 2))
                If strFMT.IndexOf("ZM") >= 0 Then
                    ' Space padding: month 3 gives " " + "3" = " 3", and Right keeps " 3". Month
                    ' 12 gives " 12", and Right keeps "12".
                    Dim strMM As String = " " + Val(strDate.Substring(4, 2)).ToString
                    strMM = Right(strMM, 2)
                    GetWareki2 = GetWareki2.Replace("ZM", strMM)
                End If
                If strFMT.IndexOf("ZD") >= 0 Then
                    Dim strDD As String = " " + Val(strDate.Substring(6, 2)).ToString
                    strDD = Right(strDD, 2)
                    GetWareki2 = GetWareki2.Replace("ZD", strDD)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("GetWarekiYM2 " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    Function DSPFLG(SRTWK(,) As String, CNT As Integer) As String
        DSPFLG = ""
        Dim P As Boolean = False
        Dim その他(2) As Integer
        Dim 施設(2) As Integer
        Dim 合計(2) As Integer
        Dim 特浴(2) As Integer
        Dim 訪看(2) As Integer
        Dim 居宅(2) As Integer

        Return P

    End Function

    ''' <summary>
    ''' Returns the index of the first row in table SAKI whose key columns all equal those of row
    ''' MOTO_POS in table MOTO, or -1. KEY_ITEM lists the key field names. Each name is located in
    ''' both tables' FDWFLD field lists to get its column position.
    ''' </summary>
    Function HYOU_SEARCH_FPD(ByVal MOTO As String _
                           , ByVal MOTO_POS As Integer _
                           , ByVal SAKI As String _
                           , ByVal KEY_ITEM() As String) As Integer

        HYOU_SEARCH_FPD = -1
        Dim ret As Integer = 0
        Dim ret2 As Integer = 0
        Dim OBJ_MOTO As Object = New Object()
        Dim OBJ_SAKI As Object = New Object()
        Dim WK_POS() As Integer = Nothing
        Dim WK_POS_SAKI() As Integer = Nothing
        Dim ITM() As String = Nothing
        Dim WK_RET As Integer = -1
        Dim WK_RET_SAKI As Integer = -1
        Dim strIF As String = ""
        Try
            'MOTO
            ReDim WK_POS(0)
            ReDim WK_POS_SAKI(0)

            ret = 0
            Do
                If (FDWFLD(ret, 0) = MOTO) Then

                    'KEY.LENGTH

                    strIF = FDWFLD(ret, 1)

                    ' For SRTWK the field names are rewritten in this order: NENDO becomes NENDO1
                    ' before 年度 becomes NENDO. For example, "年度,NENDO" becomes "年度,NENDO1" and
                    ' then "NENDO,NENDO1", so a key NENDO matches the 年度 column. The same applies
                    ' to TUKI and 年月.
                    If (MOTO = "SRTWK") Then

                        strIF = strIF.Replace("NENDO", "NENDO1")
                        strIF = strIF.Replace("年度", "NENDO")
                        strIF = strIF.Replace("TUKI", "TUKI1")
                        strIF = strIF.Replace("年月", "TUKI")

                    End If
                    ITM = strIF.Split(",")

                    ' Positions are appended in KEY_ITEM order and only for names that are found,
                    ' with the first occurrence winning. Every key must be present in both field
                    ' lists, or later positions pair up with different keys.
                    For KEY_L As Integer = 0 To KEY_ITEM.Length - 1
                        For ret2 = 0 To ITM.Length - 1
                            If (ITM(ret2) = KEY_ITEM(KEY_L)) Then
                                WK_RET += 1
                                ReDim Preserve WK_POS(WK_RET)
                                WK_POS(WK_RET) = ret2
                                Exit For
                            End If
                        Next
                    Next

                    ' Only the first FDWFLD row carrying the table name is used. If the name is
                    ' not found in rows 0 to 70, no positions are recorded.
                    Exit Do
                End If
                ret += 1

            Loop While ret <= 70
            'SAKI
            ret = 0
            Do
                If (FDWFLD(ret, 0) = SAKI) Then

                    ITM = FDWFLD(ret, 1).split(",")

                    For KEY_L As Integer = 0 To KEY_ITEM.Length - 1
                        For ret2 = 0 To ITM.Length - 1
                            If (ITM(ret2) = KEY_ITEM(KEY_L)) Then
                                WK_RET_SAKI += 1
                                ReDim Preserve WK_POS_SAKI(WK_RET_SAKI)
                                WK_POS_SAKI(WK_RET_SAKI) = ret2
                                Exit For
                            End If
                        Next
                    Next

                    Exit Do
                End If
                ret += 1

            Loop While ret <= 70

            ' OBJ_SET returns the array stored in the field of that name, so the rows compared are
            ' the live table contents.
            OBJ_MOTO = OBJ_SET(MOTO)
            OBJ_SAKI = OBJ_SET(SAKI)
            Dim WK_STR As String = ""
            ' WK_RET is reused from here on as the index of the candidate SAKI row.
            WK_RET = -1
            For ret = 0 To OBJ_SAKI.GetLength(0) - 1
                WK_STR = ""
                ' Every key position pair must match for WK_STR to stay "1"; one mismatch clears
                ' it and moves on to the next row. For example, with MOTO positions {2,0} and SAKI
                ' positions {1,3}, row r matches only if SAKI(r,1) = MOTO(MOTO_POS,2) and
                ' SAKI(r,3) = MOTO(MOTO_POS,0). When no SAKI key was found, this loop runs zero
                ' times and the result stays -1.
                For ret2 = 0 To WK_RET_SAKI
                    If OBJ_SAKI(ret, WK_POS_SAKI(ret2)) <> OBJ_MOTO(MOTO_POS, WK_POS(ret2)) Then
                        WK_STR = ""
                        Exit For
                    Else
                        WK_STR = "1"
                        WK_RET = ret
                    End If
                Next
                If (WK_STR = "1") Then
                    Exit For
                End If
            Next
            If (WK_STR = "1") Then
                HYOU_SEARCH_FPD = WK_RET
            End If
        Catch ex As Exception
            Throw New Exception("HYOU_SEARCH_FPD " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Maps a table name to the matching array field. Any other name yields a plain Object rather
    ''' than an array.
    ''' </summary>
    Private Function OBJ_SET(ByVal CNAME As String) As Object
        OBJ_SET = New Object()
        Select Case CNAME
            Case "保険者マスタ"
                OBJ_SET = 保険者マスタ
            Case "CONTLWK"
                OBJ_SET = CONTLWK
            Case "CONTL"
                OBJ_SET = CONTL
            Case "様式2S"
                OBJ_SET = 様式2S
            Case "様式2SWK"
                OBJ_SET = 様式2SWK
            Case "様式7S"
                OBJ_SET = 様式7S
            Case "様式7SWK"
                OBJ_SET = 様式7SWK
            Case "繰入金額S"
                OBJ_SET = 繰入金額S
            Case "繰入金額SWK"
                OBJ_SET = 繰入金額SWK
            Case "繰入金額表SW"
                OBJ_SET = 繰入金額表SW
        End Select
    End Function

    ''' <summary>
    ''' Returns the first row's value of one column or expression as a string, defaulting to "0" for
    ''' numeric items and "" for text. An item containing +, -, "* " or "/ " is treated as a numeric
    ''' expression and aliased to "item". Multiplication and division are detected only when
    ''' followed by a space.
    ''' </summary>
    Function Refer(pTable As String, pItem As String, Optional pCond As String = "") As String
        Refer = ""
        Dim Umu As Boolean = False
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim DT As New DataTable
        Dim fldType As String
        Dim piNum As Boolean = False

        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            Umu = True
            piNum = True
            ' For example, "KIN + ZEI" becomes "SELECT KIN + ZEI As item FROM …", so the value can
            ' be read by that alias.
            pItem = pItem + " As item"
        End If

        strSQL = "SELECT " + pItem + " FROM " + pTable
        If pCond <> "" Then
            strSQL = strSQL + " Where " + pCond
        End If
        strSQL = strSQL + ";"

        Dim i As Integer

        Try
            '数値項目か、調べる
            If Umu = False Then
                ' The column type decides the default. Char, date and time types count as text,
                ' and every other type counts as numeric. The match compares COLUMN_NAME with the
                ' lowercased item, so a column not found this way stays text (piNum False).
                DT = DBC.GetSchema(pTable.ToLower)
                For i = 0 To DT.Rows.Count - 1
                    If DT.Rows(i)("COLUMN_NAME").ToString() = pItem.ToLower Then
                        fldType = DT.Rows(i)("TYPE_NAME")
                        If fldType.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            fldType.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 Or
                            fldType.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        fldType.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 Or
                        fldType.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            piNum = False
                        Else
                            piNum = True
                        End If
                        Exit For
                    End If
                Next
            End If
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                If Umu = True Then
                    Refer = GetValue(CmReader, "item", piNum)
                Else
                    Refer = GetValue(CmReader, pItem, piNum)
                End If
            Else
                If piNum = True Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If
        Catch ex As Exception
            ' Only "Refer" is put in the outer message; the database error text is in the inner
            ' exception.
            Throw New Exception("Refer", ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Returns the first column of the first row converted to Decimal, or 0 when there is no row or
    ''' the value is Null. A value that cannot convert to Decimal throws and is wrapped with the
    ''' "Refer2 " prefix.
    ''' </summary>
    Function Refer2(pTable As String, pItem As String, Optional pCond As String = "") As Decimal
        Refer2 = 0
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim DT As New DataTable

        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            pItem = pItem + " As item"
        End If

        strSQL = "SELECT " + pItem + " FROM " + pTable
        If pCond <> "" Then
            strSQL = strSQL + " Where " + pCond
        End If
        strSQL = strSQL + ";"

        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                If Not CmReader.IsDBNull(0) Then
                    Refer2 = CmReader(0)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Refer2 " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Looks the column up by name, so a name absent from the result makes GetOrdinal throw. A Null
    ''' value becomes "0" or "" according to pNum. Any other value uses its default ToString, so
    ''' numbers and dates follow the current culture.
    ''' </summary>
    Function GetValue(myReader As OdbcDataReader, strName As String, pNum As Boolean) As String
        GetValue = ""
        Dim i As Integer = 0
        i = myReader.GetOrdinal(strName)
        If myReader.IsDBNull(i) = True Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(i).ToString()
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Strips trailing commas by scanning back from the end. For example, "A,B,," checks positions
    ''' 5 and 4 (commas) and stops at 3, giving "A,B". A string of only commas keeps its first
    ''' comma, and an empty string returns "".
    ''' </summary>
    Private Function CNM_CUT(ByVal inSTR As String) As String
        Dim I As Integer = 0
        Dim SPT As Integer = inSTR.Length
        Dim CH As String

        I = inSTR.Length

        Do While I >= 1
            SPT = I
            CH = Mid(inSTR, I, 1)

            If CH <> "," Then
                Exit Do
            End If

            I = I - 1
        Loop

        CNM_CUT = Mid(inSTR, 1, SPT)
    End Function

    ''' <summary>
    ''' With pKbn 1 it returns True when a matching row exists. With any other pKbn the answer is
    ''' inverted, returning True only when no row matches. pData Nothing is treated as "", and
    ''' single quotes are doubled before the value is quoted. pCond is appended with AND.
    ''' </summary>
    Function Exist(pKbn As Integer, pData As String, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT " + pItem + " FROM " + pTable _
               + " Where " + pItem + "= '" + If(pData, "").Replace("'", "''") + "'"
        If pCond <> "" Then
            strSQL = strSQL + " AND " + pCond
        End If
        strSQL = strSQL + ";"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                If pKbn = 1 Then
                    'データあり
                    Exist = True
                Else
                    Exist = False  '既にあるボタン'
                End If
            Else
                If pKbn = 1 Then
                    'データなし
                    Exist = False
                Else
                    Exist = True  '新規ボタン'
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist1 " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Same result rules as the string overload, but the Long value is inserted unquoted as CStr
    ''' text.
    ''' </summary>
    Function Exist(pKbn As Integer, pData As Long, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT " + pItem + " FROM " + pTable _
               + " Where " + pItem + "= " + CStr(pData)
        If pCond <> "" Then
            strSQL = strSQL + " AND " + pCond
        End If
        strSQL = strSQL + ";"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                If pKbn = 1 Then
                    'データあり
                    Exist = True
                Else
                    Exist = False  '既にあるボタン'
                End If
            Else
                If pKbn = 1 Then
                    'データなし
                    Exist = False
                Else
                    Exist = True  '新規ボタン'
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist2 " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

    ''' <summary>
    ''' Same result rules as the other overloads. The Decimal is inserted unquoted via CStr, which
    ''' formats it with the current culture.
    ''' </summary>
    Function Exist(pKbn As Integer, pData As Decimal, pTable As String, pItem As String, Optional pCond As String = "") As Boolean
        Exist = False
        Dim CmReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        strSQL = "SELECT " + pItem + " FROM " + pTable _
               + " Where " + pItem + "= " + CStr(pData)
        If pCond <> "" Then
            strSQL = strSQL + " AND " + pCond
        End If
        strSQL = strSQL + ";"
        Try
            CmReader = DBC.ExecuteSql2(strSQL)
            If CmReader.HasRows = True Then
                CmReader.Read()
                If pKbn = 1 Then
                    'データあり
                    Exist = True
                Else
                    Exist = False  '既にあるボタン'
                End If
            Else
                If pKbn = 1 Then
                    'データなし
                    Exist = False
                Else
                    Exist = True  '新規ボタン'
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Exist3 " + ex.Message, ex)
        Finally
            If CmReader IsNot Nothing Then
                CmReader.Dispose()
            End If
        End Try
        Exit Function
    End Function

End Class
