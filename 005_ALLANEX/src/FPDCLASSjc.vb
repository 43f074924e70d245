' Keeps in-memory work tables as two-dimensional string arrays, indexed by field first and record
' second, and moves data between them, fixed-width text files and ODBC tables. FDWFLD is the
' layout registry: each row holds a table name, its comma-separated column names and per-column
' attributes. The lookup, update and sort helpers find a layout row by table name, turn column
' names into field indexes and reach the live array through OBJ_SET. WORK_SET must run first,
' because it fills the layouts and loads 保険者マスタ and FILENAME. JC01FW (or DTIKEY01_2) then appends
' file lines to JCY01FWI (or JITKEY), and JC01FI01/JC01FI02 write the selected JCY01FWI records to
' JCY0101/JCY0102 by trying an update first and inserting when nothing was updated.
Imports System.Text
Imports ALLANEX.modString

Public Class FPDCLASSjc
    ''' <summary>
    ''' Database wrapper used for every query here. ExecuteSql2 returns a data reader, ExecuteSql5's
    ''' result is compared with zero as a count of affected rows, and GetSchema returns a table of
    ''' column descriptions.
    ''' </summary>
    Public dbj As New OdbcDbIf
    Dim ary() As String = Nothing
    Dim keys0() As String = Nothing
    Dim keys1() As String = Nothing
    Dim keys2() As String = Nothing
    Dim keys3() As String = Nothing
    Dim keys4() As String = Nothing
    Dim keys5() As String = Nothing

    Public OUTCNT As Integer = Nothing

    'JC01FI01 将来的に
    Public JCY01FWI(,) As String = Nothing
    'JC01FI02 将来的に
    Public FILENAME(,) As String = Nothing
    '追加 
    Public JITKEY(,) As String = Nothing

    '保険者マスタ
    Public 保険者マスタ(,) As String = Nothing
    Public JITCNT As Integer = 0

    ''' <summary>
    ''' Layout registry with 21 rows of 6 slots. Slot 0 is the table name, slot 1 the column names,
    ''' slot 2 a code letter per column, slot 3 a repeat count per column (read by ワーク参照1) and slot
    ''' 4 a number per column. Every name lookup scans rows 0 to 20, matching these bounds. WORK_SET
    ''' fills rows 0 to 3.
    ''' </summary>
    Dim FDWFLD(20, 5) As Object 'ﾃｰﾌﾞﾙﾃﾞｰﾀ保存
    'JCY00FWI
    '受信共通部
    Dim wTCD As Integer
    ''' <summary>
    ''' wTCD and wHCD are class-level scratch values that JC01FI01 and JC01FI02 overwrite for each
    ''' record from fields 1 and 2 through Val, which stops at the first non-numeric character, so
    ''' "12A" gives 12 and an empty field gives 0.
    ''' </summary>
    Dim wHCD As Integer

    ''' <summary>
    ''' 1.0 日付入力チェック
    ''' </summary>
    ''' <param name="pDate">対象日付</param>
    ''' <param name="KAZU">加算する数値</param>
    ''' <param name="pYM">年月単位</param>
    ''' <returns></returns>
    Public Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As String

        ' Adds KAZU years, months or days to pDate and returns the result as text. An empty pDate
        ' comes back unchanged because WK_NO starts as the input. Example: ("20230131", "1", "M")
        ' becomes "2023/01/31", and AddMonths clamps to the month end, giving 28 February 2023.
        Dim WK_NO As String = pDate
        Try

            If pDate = "" Then
                Return WK_NO
            End If
            ' Only an 8-character yyyyMMdd value is reshaped, for example "20230415" to
            ' "2023/04/15". Any other length goes to Date.Parse as written and must already be
            ' parseable in the current culture.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            ' An unparseable date throws here, and the Catch rethrows it with the function name
            ' prefixed to the message.
            Dim WK_DATE As Date = Date.Parse(pDate)

            ' KAZU is text and is converted implicitly for AddYears and AddMonths, so non-numeric
            ' text throws. A pYM other than "Y", "M" or "D" adds nothing, but the date is still
            ' reparsed and reformatted.
            If pYM = "Y" Then
                '年を加算する
                WK_DATE = WK_DATE.AddYears(KAZU)
            End If
            If pYM = "M" Then
                '月を加算する
                WK_DATE = WK_DATE.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                '日を加算する
                WK_DATE = WK_DATE.AddDays(CInt(KAZU))
            End If

            ' ToString without a format uses the current culture's general date and time pattern,
            ' so the returned text carries a midnight time part as well as the date.
            WK_NO = WK_DATE.ToString

            Return WK_NO

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Looks up the era in GENGO whose SDATE to EDATE range contains pDate and returns two spaces,
    ''' the era name, a space and the two-digit year within that era. It returns "" when no era row
    ''' covers the date.
    ''' </summary>
    Public Function GetWareki(pDate As String) As String
        Dim retstr As String = ""
        Dim WAREKI As String = ""
        Dim YY As String
        Dim wymd As String = Date.Parse(pDate).ToString("yyyyMMdd")

        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        ' The date is normalised to yyyyMMdd so that text comparison against SDATE and EDATE
        ' orders like a date comparison. This holds only while those columns store the same
        ' eight-digit form.
        strSQL = "Select * FROM GENGO " _
                & "Where SDATE <= '" & wymd & "' AND EDATE >= '" & wymd & "';"

        Try
            myreader = dbj.ExecuteSql2(strSQL, -1)

            ' Only the first matching row is read, so overlapping era ranges resolve to whichever
            ' row the database returns first.
            If myreader.HasRows = True Then
                myreader.Read()

                WAREKI = myreader("GENGO")
                YY = myreader("SDATE")
                YY = YY.Substring(0, 4)
                ' The era year is the calendar year minus the era's start year plus one. Example:
                ' an era starting in 2019 and pDate "2023/05/01" give 2023 - 2019 + 1 = 5,
                ' formatted "05". The year comes from the first four characters of pDate as
                ' passed, not from the parsed date, so pDate must begin with a four-digit year.
                YY = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(YY) + 1).ToString("00")
                retstr = "  " + WAREKI + " " + YY
            End If
            Return retstr
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally

            ' The reader is disposed in Finally, so it is released whether the query succeeds,
            ' finds nothing or throws.
            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same era lookup as GetWareki, with the month appended directly after the era year. It
    ''' returns "" when no era covers the date.
    ''' </summary>
    Public Function GetWarekiYM(pDate As String) As String
        Dim retstr As String = ""
        Dim WAREKI As String = ""
        Dim YY As String
        Dim wymd As String = Date.Parse(pDate).ToString("yyyyMMdd")

        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        strSQL = "Select * FROM GENGO " _
                & "Where SDATE <= '" & wymd & "' AND EDATE >= '" & wymd & "';"

        Try
            myreader = dbj.ExecuteSql2(strSQL, -1)

            If myreader.HasRows = True Then
                myreader.Read()

                WAREKI = myreader("GENGO")
                YY = myreader("SDATE")
                YY = YY.Substring(0, 4)
                YY = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(YY) + 1).ToString("00")
                ' The month is taken from characters 5 and 6 of the raw pDate, so pDate must look
                ' like "yyyy/MM..." with a one-character separator at index 4. Example:
                ' "2023/05/01" under an era starting in 2019 gives "  <era> 0505".
                retstr = "  " + WAREKI + " " + YY + pDate.Substring(5, 2)
            End If
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
        Return retstr
    End Function


    ''' <summary>
    ''' Formats pDate in an era-based layout described by FMT, where GG is replaced by the era name,
    ''' JJ by the two-digit era year, MM by the month and DD by the day. It returns "" when no GENGO
    ''' row covers the date.
    ''' </summary>
    Public Function GetWareki2(pDate As String, FMT As String) As String
        Dim retstr As String = ""
        Dim WAREKI As String = ""
        Dim YY As String
        Dim wymd As String = ""
        Dim FMT_YMD As String = ""
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""

        wymd = Date.Parse(pDate).ToString("yyyyMMdd")

        ' FMT is upper-cased before the replacements so that "gg jj.mm.dd" works like "GG
        ' JJ.MM.DD". Any literal letters in the format are upper-cased as well.
        FMT_YMD = FMT.ToUpper

        strSQL = "Select * FROM GENGO " _
                & "Where SDATE <= '" & wymd & "' AND EDATE >= '" & wymd & "';"

        Try
            myreader = dbj.ExecuteSql2(strSQL, -1)

            If myreader.HasRows = True Then
                myreader.Read()

                WAREKI = myreader("GENGO")
                YY = myreader("SDATE")
                YY = YY.Substring(0, 4)
                ' The subtraction yields a number that is stored back into the String YY. Val then
                ' restores it for the "00" padding, so era year 5 is written as "05".
                YY = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(YY) + 1)
                ' Replacement runs in the order GG, JJ, MM, DD on the upper-cased format. Month
                ' and day come from the normalised yyyyMMdd value, so they are always two digits.
                retstr = FMT_YMD
                retstr = retstr.Replace("GG", WAREKI)
                retstr = retstr.Replace("JJ", Val(YY).ToString("00"))
                retstr = retstr.Replace("MM", wymd.Substring(4, 2))
                retstr = retstr.Replace("DD", wymd.Substring(6, 2))
            End If
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
        Return retstr
    End Function

    Public Function DSPFLG(ByVal SRTWK(,) As String, ByVal CNT As Integer) As String
        Dim bl As Boolean = False
        Dim I As Integer
        Dim CMP(2) As Integer
        Dim LEVPOSold(2) As Integer
        Dim LEVPOSnew(2) As Integer
        Dim NONULLver(2) As Integer
        Dim LEVPOSsave(2) As Integer
        Dim NONULLold(2) As Integer

        Return bl
    End Function

    ''' <summary>
    ''' Returns the index of the first SAKI entry whose KEY_ITEM fields equal those of entry
    ''' MOTO_POS in MOTO, or -1 if none does. Both arrays are indexed here with the field first and
    ''' the entry second.
    ''' </summary>
    Public Function HYOU_SEARCH_FPD(ByVal MOTO As String, ByVal MOTO_POS As Integer _
                                    , ByVal SAKI As String _
                                    , ByVal KEY_ITEM As String()) _
                                    As Integer
        ' HYOU_SEARCH_FPD works in three phases: it finds both tables' layout rows to get the
        ' field index of each key in each table, fetches the live arrays, and scans SAKI's records
        ' for one whose key fields equal those of MOTO's record MOTO_POS.
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim WK1 As New Object
        Dim WK2 As New Object
        Dim ARY1() As Integer = Nothing
        Dim ARY2() As Integer = Nothing
        Dim ARY3() As String = Nothing
        Dim POS_CNT1 As Integer = -1
        Dim POS_CNT2 As Integer = -1
        Dim NM1 As String = ""
        Dim W_POS As Integer = Nothing
        ' -1 is the result unless the scan below finds a record with every key equal.
        HYOU_SEARCH_FPD = -1

        Try

            ' Both index lists start with one slot so that ReDim Preserve can grow them. Slot 0 is
            ' overwritten by the first key found.
            ReDim ARY1(0)
            ReDim ARY2(0)

            ix = 0
            Do
                ' Only the first layout row whose name equals MOTO is used, and Exit Do stops the
                ' scan there. A name not among the 21 rows leaves ARY1 with no keys.
                If FDWFLD(ix, 0) = MOTO Then
                    NM1 = FDWFLD(ix, 1)
                    '230226
                    If MOTO = "SRTWK" Then
                        ' For SRTWK the column names are rewritten before matching: NENDO becomes
                        ' NENDO1 first, then 年度 becomes NENDO. A key "NENDO" therefore matches the
                        ' column originally named 年度. In the reverse order both columns would end
                        ' up as NENDO1. TUKI and 年月 follow the same pattern.
                        NM1 = NM1.Replace("NENDO", "NENDO1")
                        NM1 = NM1.Replace("年度", "NENDO")
                        NM1 = NM1.Replace("TUKI", "TUKI1")
                        NM1 = NM1.Replace("年月", "TUKI")
                    End If
                    ' Key indexes are collected in KEY_ITEM order, taking the first column with
                    ' each name. A key missing from one layout is skipped, which shifts the
                    ' pairing between ARY1 and ARY2, so every KEY_ITEM entry should exist in both
                    ' layouts.
                    ARY3 = NM1.Split(",")
                    For ix2 = 0 To KEY_ITEM.Length - 1
                        For W_POS = 0 To ARY3.Length - 1
                            If ARY3(W_POS) = KEY_ITEM(ix2) Then
                                POS_CNT1 = POS_CNT1 + 1
                                ReDim Preserve ARY1(POS_CNT1)
                                ARY1(POS_CNT1) = W_POS
                                Exit For
                            End If
                        Next
                    Next
                    Exit Do
                End If
                ix = ix + 1
            Loop Until ix > 20

            ix = 0
            Do
                If FDWFLD(ix, 0) = SAKI Then
                    ARY3 = FDWFLD(ix, 1).split(",")
                    For ix2 = 0 To KEY_ITEM.Length - 1
                        For W_POS = 0 To ARY3.Length - 1
                            If ARY3(W_POS) = KEY_ITEM(ix2) Then
                                POS_CNT2 = POS_CNT2 + 1
                                ReDim Preserve ARY2(POS_CNT2)
                                ARY2(POS_CNT2) = W_POS
                                Exit For
                            End If
                        Next
                    Next
                    Exit Do
                End If
                ix = ix + 1
            Loop Until ix > 20

            ' OBJ_SET returns the class's own arrays, so WK1 and WK2 index the live data through
            ' late binding.
            WK1 = OBJ_SET(MOTO)
            WK2 = OBJ_SET(SAKI)

            Dim KEY_FLG As String = ""  '2022/11/10

            ' POS_CNT1 is reused here to hold the index of the matching SAKI record.
            POS_CNT1 = -1

            ' Each SAKI record is compared key pair by key pair with MOTO's record MOTO_POS. The
            ' first mismatch clears KEY_FLG and moves on, and a record that passes every pair
            ' keeps "1" and ends the search. Example: keys TCD and HCD at fields 1 and 2 in both
            ' tables; if SAKI record 7 holds the same TCD and HCD text, the result is 7. With no
            ' keys found, the inner loop never runs and the result stays -1.
            For ix = 0 To WK2.GetLength(1) - 1
                KEY_FLG = ""
                For ix2 = 0 To POS_CNT2
                    If WK2(ARY2(ix2), ix) <> WK1(ARY1(ix2), MOTO_POS) Then
                        KEY_FLG = ""
                        Exit For
                    Else
                        KEY_FLG = "1"
                        POS_CNT1 = ix
                    End If
                Next
                If KEY_FLG = "1" Then
                    Exit For
                End If
            Next

            If KEY_FLG = "1" Then
                HYOU_SEARCH_FPD = POS_CNT1
            End If
        Catch ex As Exception
            Throw New Exception("HYOU_SEARCH_FPD " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Maps a table name to the class field holding its array and returns that array itself, so
    ''' writes through the result (ワーク更新, SORT_TBL) change the field. Names other than the three
    ''' listed yield a plain Object, and a field that is still Nothing yields Nothing; calling
    ''' GetLength on either fails inside the caller's Try.
    ''' </summary>
    Private Function OBJ_SET(ByVal CNAME As String) As Object
        OBJ_SET = New Object
        Select Case (CNAME)
            Case "JCY01FWI"
                OBJ_SET = JCY01FWI
            Case "JITKEY"
                OBJ_SET = JITKEY
            Case "保険者マスタ"
                OBJ_SET = 保険者マスタ
            Case Else
        End Select

    End Function


    ''' <summary>
    ''' 3.0 テーブル参照
    ''' </summary>
    ''' <param name="pTable">対象テーブル</param>
    ''' <param name="pItem">取得する項目名（複数可） ex) name1 [ & name2]</param>
    ''' <param name="pCond">取得条件( ex) IDNO = '1')</param>
    ''' <returns></returns>
    Public Function Refer(ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "") As String
        ' Refer returns one value from the first row of a SELECT on pTable as text. Numeric
        ' columns and expressions give "0" when there are no rows or the value is NULL, and text
        ' and date columns give "". pItem and pCond are placed in the SQL exactly as written.
        Dim WK_RET As String = ""
        Dim wExecArith As Boolean = False
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim dtItem As New DataTable

        Dim wType As String
        Dim wNumeric As Boolean = False
        ' An item containing "+", "-", "* " or "/ " is treated as an expression: it is aliased
        ' "item" and handled as numeric. Multiplication and division are recognised only when the
        ' operator is followed by a space, for example "A * B" but not "A*B". A plain column name
        ' containing "-" is also taken for an expression.
        If pItem.IndexOf("+") >= 0 _
            Or pItem.IndexOf("-") >= 0 _
            Or pItem.IndexOf("* ") >= 0 _
            Or pItem.IndexOf("/ ") >= 0 Then
            wExecArith = True
            wNumeric = True
            pItem = pItem & " As item"
        End If

        ' Example: Refer("T", "NAME", "IDNO = '1'") builds "SELECT NAME FROM T Where IDNO = '1';".
        strSql = "SELECT " _
           & pItem _
           & " FROM " _
           & pTable

        If pCond <> "" Then
            strSql = strSql & " Where " & pCond
        End If
        strSql = strSql & ";"

        Try
            If wExecArith = False Then
                ' For a plain column the schema is read with the table name lower-cased and
                ' compared with the lower-cased item, so matching ignores case. Types containing
                ' char, date or time are text, and everything else is numeric. A column that is
                ' not found leaves wNumeric False.
                dtItem = dbj.GetSchema(pTable.ToLower)
                For cnt = 0 To dtItem.Rows.Count - 1
                    If dtItem.Rows(cnt)("COLUMN_NAME").ToString = pItem.ToLower Then
                        wType = dtItem.Rows(cnt)("TYPE_NAME")
                        If wType.IndexOf("varchar", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or wType.IndexOf("char", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or wType.IndexOf("Date", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or wType.IndexOf("time", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or wType.IndexOf("timestamp", System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            wNumeric = False
                        Else
                            wNumeric = True
                        End If
                        Exit For
                    End If
                Next
            End If
            myreader = dbj.ExecuteSql2(strSql, -1)

            ' Only the first row is read. The expression alias "item" must be used there, because
            ' the column has no other name in the result.
            If myreader.HasRows = True Then
                myreader.Read()
                If wExecArith = True Then
                    WK_RET = GetValue(myreader, "item", wNumeric)
                Else
                    WK_RET = GetValue(myreader, pItem, wNumeric)
                End If
            Else
                If wNumeric = True Then
                    WK_RET = "0"
                Else
                    WK_RET = ""
                End If
            End If
            myreader.Dispose()

        Catch ex As Exception
            If myreader IsNot Nothing Then myreader.Dispose()
            ' The reader is disposed before rethrowing. The new exception's message is just
            ' "Refer", so the detail is only in the inner exception.
            Throw New Exception("Refer", ex)
        End Try
        Return WK_RET
    End Function

    ''' <summary>
    ''' 3.0-1 テーブル参照
    ''' </summary>
    ''' <param name="pTable">対象テーブル</param>
    ''' <param name="pItem">取得する項目名（複数可） ex) name1 [ & name2]</param>
    ''' <param name="pCond">取得条件( ex) IDNO = '1')</param>
    ''' <returns></returns>
    Public Function Refer2(ByVal pTable As String,
                          ByVal pItem As String,
                          Optional ByVal pCond As String = "") As Decimal
        ' Refer2 returns the first column of the first row as Decimal, or 0 when the query returns
        ' no rows. Expressions get the same "item" alias rule as Refer.
        Refer2 = 0
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim dtItem As New DataTable

        If pItem.IndexOf("+") >= 0 _
                Or pItem.IndexOf("-") >= 0 _
                Or pItem.IndexOf("* ") >= 0 _
                Or pItem.IndexOf("/ ") >= 0 Then
            pItem = pItem & " As item"
        End If

        strSql = "SELECT " _
                & pItem _
                & " FROM " _
                & pTable

        If pCond <> "" Then
            strSql = strSql & " Where " & pCond
        End If
        strSql = strSql & ";"

        Try
            myreader = dbj.ExecuteSql2(strSql, -1)

            If myreader.HasRows = True Then
                myreader.Read()
                ' The value is converted implicitly to Decimal, so a NULL or non-numeric value
                ' throws and is rethrown with the "Refer2" prefix.
                Refer2 = myreader(0)
            End If
            myreader.Dispose()

        Catch ex As Exception
            If myreader IsNot Nothing Then myreader.Dispose()
            Throw New Exception("Refer2 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads a column by name from the reader's current row as text. A NULL becomes "0" when pNum
    ''' is True and "" otherwise. GetOrdinal throws when the name is not in the result, so the
    ''' caller's column name or alias must match exactly.
    ''' </summary>
    Public Function GetValue(myReader As System.Data.Odbc.OdbcDataReader, strName As String, pNum As Boolean) As String
        'フィールド名（項目名）を指定して値を取得する
        GetValue = ""

        Dim index As Integer = 0

        '項目名を指定して、インデックスを取得
        index = myReader.GetOrdinal(strName)

        '文字列の取得
        If myReader.IsDBNull(index) Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            ' Non-null values are converted with ToString, so numbers and dates take the current
            ' culture's formatting.
            GetValue = myReader.GetValue(index).ToString()
        End If
    End Function

    ''' <summary>
    ''' Removes trailing commas by walking back from the end until it meets a character other than a
    ''' comma. Example: "A,B,," keeps the first 3 characters, giving "A,B". An all-comma input such
    ''' as ",," stops with POS1 = 1 and keeps one ",", and an empty input returns "".
    ''' </summary>
    Private Function CNM_CUT(ByVal inSTR As String) As String
        'データチェック
        Dim ix As Integer = 0
        Dim POS1 As Integer = inSTR.Length

        ' POS1 is set before the test, so when the loop exits on a non-comma it already points at
        ' that last character to keep.
        For ix = inSTR.Length To 1 Step -1
            POS1 = ix
            Select Case Mid(inSTR, ix, 1)
                Case ","
                Case Else
                    Exit For
            End Select
        Next
        CNM_CUT = Mid(inSTR, 1, POS1)

    End Function


    ''' <summary>
    ''' Exist checks whether pTable has a row whose pItem equals pData, optionally with more
    ''' conditions. With pKbn = 1 it returns True when such a row exists; with any other pKbn it
    ''' returns True when none exists. This overload quotes pData as a text literal.
    ''' </summary>
    Private Function Exist(ByVal pKbn As Integer,
                    ByVal pData As String,
                    ByVal pTable As String,
                    ByVal pItem As String,
                    Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""

        ' Example: pItem "HCD", pData "034" and pCond "TCD = 12" build "SELECT HCD FROM <table>
        ' Where HCD= '034' AND TCD = 12;".
        strSql = "SELECT " _
                & pItem _
                & " FROM " _
                & pTable _
                & " Where " _
                & pItem & "= '" & pData & "'"

        If pCond <> "" Then
            strSql = strSql & " AND " & pCond
        End If
        strSql = strSql & ";"

        Try
            myreader = dbj.ExecuteSql2(strSql, -1)

            ' Only the presence of a row matters. The row that is read is never inspected.
            If myreader.HasRows = True Then
                myreader.Read()

                If pKbn = 1 Then
                    'データあればTrue 1:ADDCHK
                    Exist = True
                Else
                    'データなければTrue　0:CHANGCHKCHK
                    Exist = False
                End If

            Else
                If pKbn = 1 Then
                    'データなければFalse　0:CHANGCHK
                    Exist = False
                Else
                    'データあればFalse　1:ADDCHK
                    Exist = True
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Exist1 " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same check as the text overload, with pData written unquoted as a number. JC01FI01 and
    ''' JC01FI02 use this overload to test that an HCD exists in 保険者マスタ under a given TCD.
    ''' </summary>
    Private Function Exist(ByVal pKbn As Integer,
                ByVal pData As Long,
                ByVal pTable As String,
                ByVal pItem As String,
                Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""

        strSql = "SELECT " _
                & pItem _
                & " FROM " _
                & pTable _
                & " Where " _
                & pItem & "= " & pData

        If pCond <> "" Then
            strSql = strSql & " AND " & pCond
        End If
        strSql = strSql & ";"

        Try
            myreader = dbj.ExecuteSql2(strSql, -1)

            If myreader.HasRows = True Then
                myreader.Read()

                If pKbn = 1 Then
                    'データあればTrue 1:ADDCHK
                    Exist = True
                Else
                    'データなければTrue　0:CHANGCHKCHK
                    Exist = False
                End If

            Else
                If pKbn = 1 Then
                    'データなければFalse　0:CHANGCHK
                    Exist = False
                Else
                    'データあればFalse　1:ADDCHK
                    Exist = True
                End If
            End If

        Catch ex As Exception
            Throw New Exception("Exist2 " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same check again for a Decimal key, written unquoted. The number is turned into text by
    ''' string concatenation, which uses the current culture's number formatting.
    ''' </summary>
    Private Function Exist(ByVal pKbn As Integer,
                        ByVal pData As Decimal,
                        ByVal pTable As String,
                        ByVal pItem As String,
                        Optional ByVal pCond As String = "") As Boolean

        Exist = False
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""

        strSql = "SELECT " _
                & pItem _
                & " FROM " _
                & pTable _
                & " Where " _
                & pItem & "= " & pData

        If pCond <> "" Then
            strSql = strSql & " AND " & pCond
        End If
        strSql = strSql & ";"

        Try
            myreader = dbj.ExecuteSql2(strSql, -1)

            If myreader.HasRows = True Then
                myreader.Read()

                If pKbn = 1 Then
                    'データあればTrue 1:ADDCHK
                    Exist = True
                Else
                    'データなければTrue　0:CHANGCHKCHK
                    Exist = False
                End If

            Else
                If pKbn = 1 Then
                    'データなければFalse　0:CHANGCHK
                    Exist = False
                Else
                    'データあればFalse　1:ADDCHK
                    Exist = True
                End If
            End If

        Catch ex As Exception

            Throw New Exception("Exist3 " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' ワーク有 searches the in-memory table named テーブル for a record whose field 項目 equals 値 and which
    ''' also satisfies every "name = value" pair in 条件. It returns True at the first such record.
    ''' All comparisons are text equality on the stored strings.
    ''' </summary>
    Public Function ワーク有(ByVal 値 As String, ByVal テーブル As String, ByVal 項目 As String, Optional ByVal 条件 As String = "") As Boolean
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim ARY1() As String = Nothing
        Dim WORK As String() = Nothing
        Dim itm_cnt As Integer = 0
        Dim f_pos As Integer = 0
        Dim keysAry(10, 3) As String
        Dim WK As Object
        Dim FLG_CNT As Integer = 0
        Dim DataFlg As Boolean = False
        Dim hcd As Integer
        Dim WkQuery As String

        ワーク有 = False

        '1.AND条件
        '6.1ワークのカラムの位置取得
        '6.2条件と同じ内容があるか？判断
        WkQuery = 条件
        ' Lower-case "and" and mixed-case "And" are normalised so that the split below on "AND"
        ' also accepts them. Other spellings, such as "aNd", are not split.
        WkQuery = WkQuery.Replace("and", "AND") '2020/09/25
        WkQuery = WkQuery.Replace("And", "AND") '2020/09/25
        Try

            ' Slot 0 of keysAry holds the main key, and the conditions fill slots 1 onward. Column
            ' 0 of keysAry is the name, column 1 the value and column 2 the field index, with room
            ' for at most 11 keys.
            keysAry(0, 0) = 項目
            keysAry(0, 1) = 値
            itm_cnt = 1

            If 条件 <> "" Then
                WORK = Split(WkQuery, "AND")
                For ix = 0 To WORK.Length - 1
                    ARY1 = Split(WORK(ix), "=")
                    ' Quotes are stripped and spaces trimmed, so "TCD = '12'" becomes name "TCD"
                    ' and value "12". A condition part without "=" makes ARY1(1) fail, and the
                    ' error is rethrown.
                    keysAry(ix + 1, 0) = ARY1(0).Replace("""", "").Replace("'", "").Trim
                    keysAry(ix + 1, 1) = ARY1(1).Replace("""", "").Replace("'", "").Trim
                    '2022/10/19
                    If keysAry(ix + 1, 0) = "HCD" Then
                        hcd = Val(keysAry(ix + 1, 1))
                    End If
                    itm_cnt = itm_cnt + 1
                Next
            End If

            'WORKデータ取得
            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                ' Finds the layout row for テーブル. When no row matches, f_pos stays 0 and the column
                ' list of layout row 0 is used.
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")

            'KEYの位置（カラム位置）を取得
            For ix2 = 0 To keysAry.GetLength(0) - 1
                If keysAry(ix2, 0) = "" Then
                    Exit For
                End If
                For ix = 0 To ARY1.Length - 1
                    ARY1(ix) = ARY1(ix).Replace("""", "")
                    If keysAry(ix2, 0) = ARY1(ix) Then
                        keysAry(ix2, 2) = ix
                        Exit For
                    End If
                Next
            Next
            'データセット
            WK = OBJ_SET(テーブル)

            ' Example: 値 "034", 項目 "HCD" and 条件 "TCD='12' and SEL=1" give three keys, so a 保険者マスタ
            ' record matches only when HCD is "034", TCD is "12" and SEL is "1". Because the text
            ' must be equal, "34" would not match the stored "034".
            For ix = 0 To WK.GetLength(1) - 1
                If WK(keysAry(0, 2), ix) = keysAry(0, 1) Then
                    FLG_CNT = 1
                    For ix2 = 1 To itm_cnt - 1
                        If WK(keysAry(ix2, 2), ix) = keysAry(ix2, 1) Then
                            FLG_CNT = FLG_CNT + 1
                        End If
                    Next
                    ' FLG_CNT must equal itm_cnt, so every condition has to hold, not just the
                    ' main key.
                    If FLG_CNT = itm_cnt Then
                        'WORKFILEのKEY項目のバリューがあるか
                        DataFlg = True
                        Exit For
                    End If
                End If
            Next
            ワーク有 = DataFlg
        Catch ex As Exception
            Throw New Exception("ワーク有 " & ex.Message, ex)
        Finally

        End Try

    End Function



    ''' <summary>
    ''' ワーク参照1 returns a run of consecutive fields, starting at column 項目, from the first record at
    ''' or after ST_POS that satisfies every condition in 条件. The run length is the column's repeat
    ''' count in layout slot 3.
    ''' </summary>
    Private Function ワーク参照1(ByVal テーブル As String _
            , ByVal 項目 As String _
            , ByVal 条件 As String _
            , ByVal ST_POS As Integer) As String()
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim pos As Integer = 0
        Dim ARY1() As String = Nothing
        Dim ARY2() As String = Nothing
        Dim itm_cnt As Integer = 0
        Dim f_pos As Integer = 0
        Dim keysAry(10, 3) As String
        Dim WK As Object
        Dim KOUMOKU As String = ""
        Dim KOUMOKU_POS As Integer = 0
        Dim WORK As String() = Nothing
        Dim FLG_CNT As Integer = 0
        Dim GET_FLD_CNT As Integer = 0
        Dim WK_WK() As String = Nothing
        Dim WK_CNT As Integer = -1
        ReDim WK_WK(0)

        Try
            ' Unlike ワーク有, the conditions are split only on upper-case "AND". Each condition must
            ' be "name = value", and there is no separate main key.
            WORK = Split(条件, "AND")

            '★条件数カウント
            For ix = 0 To WORK.Length - 1
                ARY1 = Split(WORK(ix), "=")
                '項目格納
                keysAry(ix, 0) = ARY1(0).Replace("""", "").Replace("'", "").Trim
                keysAry(ix, 1) = ARY1(1).Replace("""", "").Replace("'", "").Trim
                itm_cnt = itm_cnt + 1
            Next

            'WORKデータ取得
            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ' f_pos falls back to layout row 0 when テーブル is not registered, as in the other
            ' lookups.
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")

            '★条件項目ポジション取得
            For ix2 = 0 To keysAry.GetLength(0) - 1
                ARY1(ix) = ARY1(ix).Replace("""", "")
                If keysAry(ix2, 0) = "" Then
                    Exit For
                End If
                For ix = 0 To ARY1.Length - 1
                    If keysAry(ix2, 0) = ARY1(ix) Then
                        keysAry(ix2, 2) = ix
                        Exit For
                    End If
                Next
            Next
            '★取得したいデータユニット回数取得
            KOUMOKU = 項目.Replace("[]", "01")
            ' "[]" in 項目 is replaced with "01" before the name lookup. Example: "備考11[]" becomes
            ' "備考1101", whose repeat count in the JCY01FWI layout is 3, so that field and the next
            ' two are returned. A name that is not found leaves the count at 0 and the returned
            ' array empty.
            For ix = 0 To ARY1.Length - 1
                If KOUMOKU = ARY1(ix) Then
                    KOUMOKU_POS = ix

                    ' Slot 3 is split the same way as slot 1, so the count at position ix belongs
                    ' to the column found at ix.
                    ARY2 = Split(Me.FDWFLD(f_pos, 3), ",")
                    ARY2(ix) = ARY2(ix).Replace("""", "")
                    GET_FLD_CNT = Integer.Parse(ARY2(ix))
                    Exit For
                End If
            Next
            '★配列の商品数件設定
            ReDim WK_WK(GET_FLD_CNT - 1)  '20171220
            'データセット
            WK = OBJ_SET(テーブル)
            ' Records before ST_POS are skipped. Unlike ワーク有, every condition, including the
            ' first, is counted the same way.
            For ix2 = ST_POS To WK.GetLength(1) - 1
                FLG_CNT = 0
                For ix = 0 To itm_cnt - 1
                    If WK(keysAry(ix, 2), ix2) = keysAry(ix, 1) Then
                        FLG_CNT = FLG_CNT + 1
                    End If
                Next
                If FLG_CNT = itm_cnt Then

                    WK_CNT = -1 '2020/09/01
                    ' Copies GET_FLD_CNT fields starting at KOUMOKU_POS. WK_CNT is reset for each
                    ' match, so the array always starts at element 0.
                    For pos = KOUMOKU_POS To KOUMOKU_POS + GET_FLD_CNT - 1
                        WK_CNT = WK_CNT + 1                         '2021/09/30
                        WK_WK(WK_CNT) = WK(pos, ix2)
                    Next
                    Return WK_WK
                End If
            Next
            '2020/09/01
            Return WK_WK
        Catch ex As Exception
            Throw New Exception("ワーク参照1 " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' ワーク参照2 returns the text of a single field 項目 from the first record at or after ST_POS
    ''' matching every "name = value" condition in 条件, or "" when no record matches. A 項目 that is
    ''' not among the layout names leaves SAKI_POS at 0, so column 0 is returned.
    ''' </summary>
    Private Function ワーク参照2(ByVal テーブル As String _
            , ByVal 項目 As String _
            , ByVal 条件 As String _
            , ByVal ST_POS As Integer) As String
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim WORK As String() = Nothing
        Dim ARY1() As String = Nothing
        Dim itm_cnt As Integer = 0
        Dim f_pos As Integer = 0
        Dim keysAry(10, 3) As String
        Dim WK As Object
        Dim KOUMOKU As String = ""
        Dim SAKI_POS As Integer = 0
        Dim FLG_CNT As Integer = 0
        Dim GET_DATA As String = ""

        Try

            ' Conditions must be joined with upper-case "AND". JC01FI01 and JC01FI02 pass, for
            ' example, "TCD=12 AND HCD=034", built from the record's own text.
            WORK = Split(条件, "AND")

            '★条件数カウント
            For ix = 0 To WORK.Length - 1
                ARY1 = Split(WORK(ix), "=")
                '項目格納
                keysAry(ix, 0) = ARY1(0).Replace("""", "").Replace("'", "").Trim
                keysAry(ix, 1) = ARY1(1).Replace("""", "").Replace("'", "").Trim
                itm_cnt = itm_cnt + 1
            Next
            'WORKデータ取得
            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")
            '★条件項目ポジション取得
            For ix2 = 0 To keysAry.GetLength(0) - 1
                ARY1(ix) = ARY1(ix).Replace("""", "")
                If keysAry(ix2, 0) = "" Then
                    Exit For
                End If
                For ix = 0 To ARY1.Length - 1
                    If keysAry(ix2, 0) = ARY1(ix) Then
                        keysAry(ix2, 2) = ix
                        Exit For
                    End If
                Next
            Next
            '★特定項目のデータ位置取得
            KOUMOKU = 項目
            For ix2 = 0 To ARY1.Length - 1
                If KOUMOKU = ARY1(ix2) Then
                    SAKI_POS = ix2
                    Exit For
                End If
            Next
            'データセット
            WK = OBJ_SET(テーブル)
            ' JC01FI01 and JC01FI02 start at 1. Because 保険者マスタ_READ stores each record at the
            ' index equal to its HCD, this skips only the slot for HCD 0.
            For ix = ST_POS To WK.GetLength(1) - 1
                FLG_CNT = 0
                For ix2 = 0 To itm_cnt - 1
                    If WK(keysAry(ix2, 2), ix) = keysAry(ix2, 1) Then
                        FLG_CNT = FLG_CNT + 1
                    End If
                Next
                ' The first record whose matches reach itm_cnt ends the scan. Later matching
                ' records are never seen.
                If FLG_CNT = itm_cnt Then
                    GET_DATA = WK(SAKI_POS, ix)
                    Return GET_DATA
                End If
            Next
            Return GET_DATA
        Catch ex As Exception
            Throw New Exception("ワーク参照2 " & ex.Message, ex)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' ワーク更新 locates a record exactly as ワーク参照2 does and writes 値 into its field 項目. It returns
    ''' True when a record was changed and False when none matched. This overload takes an Integer,
    ''' and storing it in a String array turns it into text, so 1 becomes "1".
    ''' </summary>
    Public Function ワーク更新(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer, ByVal 値 As Integer) As Boolean
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim WORK As String() = Nothing
        Dim ARY1() As String = Nothing
        Dim itm_cnt As Integer = 0
        Dim f_pos As Integer = 0
        Dim keysAry(10, 3) As String
        Dim WK As Object
        Dim KOUMOKU As String = ""
        Dim SAKI_POS As Integer = 0
        Dim FLG_CNT As Integer = 0

        ワーク更新 = False
        '-----
        Try
            ' Conditions use the same upper-case "AND" and "name = value" form as the other
            ' lookups.
            WORK = Split(条件, "AND")
            '★条件数カウント
            For ix = 0 To WORK.Length - 1
                ARY1 = Split(WORK(ix), "=")
                '項目格納
                keysAry(ix, 0) = ARY1(0).Replace("""", "").Replace("'", "").Trim
                keysAry(ix, 1) = ARY1(1).Replace("""", "").Replace("'", "").Trim

                itm_cnt = itm_cnt + 1
            Next
            'WORKデータ取得

            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")
            '★条件項目ポジション取得
            For ix2 = 0 To keysAry.GetLength(0) - 1
                ARY1(ix) = ARY1(ix).Replace("""", "")
                If keysAry(ix2, 0) = "" Then
                    Exit For
                End If
                For ix = 0 To ARY1.Length - 1
                    If keysAry(ix2, 0) = ARY1(ix) Then
                        keysAry(ix2, 2) = ix
                        Exit For
                    End If
                Next
            Next
            '★特定項目のデータ位置取得
            KOUMOKU = 項目
            For ix2 = 0 To ARY1.Length - 1
                If KOUMOKU = ARY1(ix2) Then
                    SAKI_POS = ix2
                    Exit For
                End If
            Next
            'データセット
            WK = OBJ_SET(テーブル)
            'テーブル内レコードループ
            For ix = ST_POS To WK.GetLength(1) - 1
                '★条件一致判定
                FLG_CNT = 0
                For ix2 = 0 To itm_cnt - 1
                    If WK(keysAry(ix2, 2), ix) = keysAry(ix2, 1) Then
                        FLG_CNT = FLG_CNT + 1
                    End If
                Next
                ' Only the first matching record at or after ST_POS is changed. Example:
                ' ("保険者マスタ", "SEL", "TCD=12 AND HCD=034", 1, 1) sets that record's SEL to "1" in
                ' the live array, because OBJ_SET returns the array itself.
                If FLG_CNT = itm_cnt Then
                    WK(SAKI_POS, ix) = 値
                    ワーク更新 = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw New Exception("ワーク更新 " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Text version of ワーク更新. The compiler picks the overload from the static type of 値, and the
    ''' search and write steps are identical.
    ''' </summary>
    Public Function ワーク更新(ByVal テーブル As String, ByVal 項目 As String, ByVal 条件 As String, ByVal ST_POS As Integer, ByVal 値 As String) As Boolean
        Dim ix As Integer = 0
        Dim ix2 As Integer = 0
        Dim WORK As String() = Nothing
        Dim ARY1() As String = Nothing
        Dim itm_cnt As Integer = 0
        Dim f_pos As Integer = 0
        Dim keysAry(10, 3) As String
        Dim WK As Object
        Dim KOUMOKU As String = ""
        Dim SAKI_POS As Integer = 0
        Dim FLG_CNT As Integer = 0

        ワーク更新 = False
        '-----
        Try
            WORK = Split(条件, "AND")
            '★条件数カウント
            For ix = 0 To WORK.Length - 1
                ARY1 = Split(WORK(ix), "=")
                '項目格納
                keysAry(ix, 0) = ARY1(0).Replace("""", "").Replace("'", "").Trim
                keysAry(ix, 1) = ARY1(1).Replace("""", "").Replace("'", "").Trim

                itm_cnt = itm_cnt + 1
            Next
            'WORKデータ取得

            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")
            '★条件項目ポジション取得
            For ix2 = 0 To keysAry.GetLength(0) - 1
                ARY1(ix) = ARY1(ix).Replace("""", "")
                If keysAry(ix2, 0) = "" Then
                    Exit For
                End If
                For ix = 0 To ARY1.Length - 1
                    If keysAry(ix2, 0) = ARY1(ix) Then
                        keysAry(ix2, 2) = ix
                        Exit For
                    End If
                Next
            Next
            '★特定項目のデータ位置取得
            KOUMOKU = 項目
            For ix2 = 0 To ARY1.Length - 1
                If KOUMOKU = ARY1(ix2) Then
                    SAKI_POS = ix2
                    Exit For
                End If
            Next
            'データセット
            WK = OBJ_SET(テーブル)
            'テーブル内レコードループ
            For ix = ST_POS To WK.GetLength(1) - 1
                FLG_CNT = 0
                '★条件一致判定
                For ix2 = 0 To itm_cnt - 1
                    If WK(keysAry(ix2, 2), ix) = keysAry(ix2, 1) Then
                        FLG_CNT = FLG_CNT + 1
                    End If
                Next
                If FLG_CNT = itm_cnt Then
                    ' The write goes through the late-bound array returned by OBJ_SET, so the
                    ' class field itself changes.
                    WK(SAKI_POS, ix) = 値
                    ワーク更新 = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw New Exception("ワーク更新 " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' SORT_TBL sorts the in-memory table テーブル in place by up to six column names, all ascending.
    ''' It copies the array into a DataTable, sorts a DataView over it, and writes the rows back
    ''' into the same array in sorted order.
    ''' </summary>
    Public Function SORT_TBL(ByVal テーブル As String _
                , ByVal KEY1 As String _
                , ByVal KEY2 As String _
                , ByVal KEY3 As String _
                , ByVal KEY4 As String _
                , ByVal KEY5 As String _
                , ByVal KEY6 As String) As Boolean

        Dim ix As Integer = 0
        Dim WK As Object
        Dim f_pos As Integer = 0
        Dim ARY1() As String = Nothing
        Dim wTable As New DataTable("wTable")
        Dim NewRow As DataRow
        Dim dataView As DataView
        Dim WK_Str As String
        Dim WK_CNT As Integer
        SORT_TBL = False
        Try
            ' WK is the live array, so the write-back at the end changes the class field directly.
            WK = OBJ_SET(テーブル)

            For ix = 0 To Me.FDWFLD.GetLength(0) - 1
                If Me.FDWFLD(ix, 0) = テーブル Then
                    f_pos = ix
                    Exit For
                End If
            Next
            ARY1 = Split(Me.FDWFLD(f_pos, 1), ",")

            ' Columns are added by name only, so they hold strings and sort as text. Example: "10"
            ' sorts before "9", and "034" before "12". Duplicate names in a layout would make
            ' Columns.Add throw.
            For col = 0 To ARY1.GetLength(0) - 1
                ARY1(col) = ARY1(col).Replace("""", "")
                wTable.Columns.Add(ARY1(col))
            Next


            ' Each record becomes a row, taking its fields in layout order. Array rows beyond the
            ' layout's column count are not copied and keep their values.
            For ix = 0 To WK.getlength(1) - 1
                NewRow = wTable.NewRow
                For col = 0 To ARY1.Length - 1
                    NewRow(ARY1(col)) = WK(col, ix)
                Next
                wTable.Rows.Add(NewRow)
            Next
            '★2022/10/13
            wTable.AcceptChanges()
            dataView = New DataView(wTable)

            ' Each key after KEY1 is appended after a comma, so KEY1 needs to be filled whenever a
            ' later key is. With all keys empty, Sort is empty and the view keeps the original
            ' record order.
            WK_Str = ""
            If KEY1 <> "" Then
                WK_Str = WK_Str & KEY1 & " ASC "
            End If
            If KEY2 <> "" Then
                WK_Str = WK_Str & "," & KEY2 & " ASC "
            End If
            If KEY3 <> "" Then
                WK_Str = WK_Str & "," & KEY3 & " ASC "
            End If
            If KEY4 <> "" Then
                WK_Str = WK_Str & "," & KEY4 & " ASC "
            End If
            If KEY5 <> "" Then
                WK_Str = WK_Str & "," & KEY5 & " ASC "
            End If
            If KEY6 <> "" Then
                WK_Str = WK_Str & "," & KEY6 & " ASC "
            End If
            dataView.Sort = WK_Str

            WK_CNT = 0
            ' Writes back from index 0 in view order. NULL values are written as "", so records
            ' that were empty come back with "" instead of Nothing. After sorting 保険者マスタ, records
            ' no longer sit at the index equal to their HCD.
            For Each rowView As DataRowView In dataView

                For col = 0 To ARY1.Length - 1
                    If IsDBNull(rowView(ARY1(col))) = False Then
                        WK(col, WK_CNT) = rowView(ARY1(col))
                    Else
                        WK(col, WK_CNT) = ""
                    End If
                Next
                WK_CNT = WK_CNT + 1
            Next
            dataView = Nothing
            SORT_TBL = True
        Catch ex As Exception
            Throw New Exception("SORT_TBL " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Drops both file-loaded arrays. The next JC01FW or DTIKEY01_2 call then starts a new array
    ''' instead of appending.
    ''' </summary>
    Public Function ワーク削除() As Boolean
        JCY01FWI = Nothing
        'JC01FI02 将来的に
        JITKEY = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Sets SEL to 0 on every row of the 保険者マスタ database table. It returns True when at least one
    ''' row was updated, so an empty table gives False.
    ''' </summary>
    Public Function 選択解除() As Boolean
        Dim strSql As String = ""
        選択解除 = False

        Try
            '削除
            strSql = ""

            strSql = strSql + "UPDATE 保険者マスタ"
            strSql = strSql + " SET SEL = 0"

            ' The in-memory 保険者マスタ array is not touched. Its SEL values stay as they were until
            ' 保険者マスタ_READ runs again.
            If dbj.ExecuteSql5(strSql, -1) > 0 Then
                '成功
                選択解除 = True
            Else
                'エラー
            End If

        Catch ex As Exception

            Throw New Exception("選択解除エラー " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reloads the in-memory 保険者マスタ from the database table of the same name. Each row goes into
    ''' the record slot equal to its HCD, which ワーク参照2 and ワーク有 then search.
    ''' </summary>
    Public Function 保険者マスタ_READ() As Boolean
        ' The array is recreated without Preserve, so earlier contents, including changes made
        ' through ワーク更新, are discarded. It holds 21 fields and record slots 0 to 1000.
        ReDim 保険者マスタ(20, 1000)
        Dim strSQL As String = ""
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing
        Dim POS As Integer = 0

        保険者マスタ_READ = False

        Try

            strSQL = "SELECT * " _
                   & "FROM 保険者マスタ"

            myreader = dbj.ExecuteSql2(strSQL, -1)

            If myreader.HasRows = True Then
                Do While myreader.Read
                    ' HCD is the record index, so an HCD outside 0 to 1000 throws, and two rows
                    ' with the same HCD but different TCD overwrite each other, leaving the last
                    ' row read. TCD and HCD are stored zero-padded, for example TCD 5 as "05" and
                    ' HCD 34 as "034". Fields that are not read are set to 0 or "", and a NULL in
                    ' DIV, TNM, HNM or SEL throws.
                    POS = myreader("HCD")
                    保険者マスタ(0, POS) = Decimal.Parse(myreader("TCD")).ToString("00")
                    保険者マスタ(1, POS) = Decimal.Parse(myreader("HCD")).ToString("000")
                    保険者マスタ(2, POS) = 0
                    保険者マスタ(3, POS) = 0
                    保険者マスタ(4, POS) = myreader("DIV")
                    保険者マスタ(5, POS) = 0
                    保険者マスタ(6, POS) = myreader("TNM")
                    保険者マスタ(7, POS) = myreader("HNM")
                    保険者マスタ(8, POS) = ""
                    保険者マスタ(9, POS) = ""
                    保険者マスタ(10, POS) = ""
                    保険者マスタ(11, POS) = myreader("SEL")
                    保険者マスタ(12, POS) = 0
                    保険者マスタ(13, POS) = 0
                    保険者マスタ(14, POS) = 0
                    ' OLDHCD and NEWHCD are copied only when not NULL. Otherwise those fields stay
                    ' Nothing from the ReDim.
                    If IsDBNull(myreader("OLDHCD")) = False Then
                        保険者マスタ(15, POS) = myreader("OLDHCD")
                    End If
                    If IsDBNull(myreader("NEWHCD")) = False Then
                        保険者マスタ(16, POS) = myreader("NEWHCD")
                    End If
                Loop
            End If

            保険者マスタ_READ = True

        Catch ex As Exception
            Throw New Exception("保険者マスタ取得エラー " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Registers the four known layouts and then loads 保険者マスタ and FILENAME. It must run before any
    ''' lookup, sort or JC01FI call. It returns True unless an exception escapes, and failures in
    ''' 保険者マスタ_READ are not caught here.
    ''' </summary>
    Public Function WORK_SET() As Boolean
        WORK_SET = True
        '0.ファイル一覧
        FDWFLD(0, 0) = "FILENAME"
        ' The field order in each layout row's slot 1 defines the field index used by all lookups.
        ' For FILENAME it matches the order in which the FILENAME loader below fills fields 0 to
        ' 5.
        FDWFLD(0, 1) = "ファイル名,NENDO,TCD,HCD,読込F,SEQ"
        FDWFLD(0, 2) = "X,D,N,N,N,N"
        FDWFLD(0, 3) = "1,1,1,1,1,1"
        FDWFLD(0, 4) = "30,8,3,4,2,4"
        '■　振込情報　かかり　■
        'JC01FI01(89,20)　20項目  (89,21)  add
        FDWFLD(1, 0) = "JCY01FWI"
        ' The JCY01FWI column list gives the field index behind each name. JC01FW and the JC01FI
        ' methods use fixed numeric indexes instead, so inserting or removing a name here shifts
        ' every name-based lookup but not those methods.
        FDWFLD(1, 1) = "NENDO,TCD,HCD,J0004,J0005,J0006,J0007,J0008,J0009,J0010,J0011,J0012,J0013,J0014,J0015,J0016,J0017,J0018,J0019,J0020,J0021,J0022,J0023,J0024,J0025,J0026,J0027,J0028,J0029,J0030,J0031,J0032,J0033,J0034,J0035,J0036,J0037,J0038,J0039,J0040,J0041,J0042,J0043,J0044,J0045,J0046,J0047,J0048,J0049,J0050,J0051,J0052,J0053,J0054,J0055,J0056,J0057,J0058,J0059,備考1101,備考1102,備考1103,J0060,J0061,J0062,J0063,J0064,J0065,J0066,J0067,J0068,J0069,J0070,J0071,J0072,J0073,J0074,J0075,J0076,J0077,J0078,J0079,J0080,J0081,J0082,J0083,J0084,J0085,J0086,J0087,J0088,J0089,J0090,J0091,J0092,J0093,J0094,J0095,J0096,J0097,J0098,J0099,J0100,J0101,J0102,J0103,J0104,J0105,J0106,J0107,J0108,J0109,J0110,J0111,J0112,J0113,J0114,J0115,備考1201,備考1202,備考1203,J0116,J0117,J0118,J0119,J0120,J0126,J0127,J0128,J0129,J0130,J0131,J0132,J0133,J0134,J0135,J0136,J0137,J0138,J0139,J0140,J0141,J0142,J0143,J0144,J0145,J0146,J0147,J0148,J0149,J0150,J0151,J0152,J0153,J0154,J0155,J0156,J0157,J0158,J0159,J0160,J0161,J0162,J0163,J0164,J0165,J0166,J0167,J0168,J0169,J0170,J0171,J0172,J0173,J0174,J0175,J0176,J0177,J0178,J0179,J0180,J0181,J0182,J0183,J0184,J0185,J0186,J0187,J0188,J0189,J0190,J0191,J0192,J0193,J0194,J0195,J0196,J0197,J0198,J0199,J0200,J0201,J0202,J0203,J0204,J0205,J0206,J0207,J0208,J0209,J0210,J0211,J0212,J0213,J0214,J0215,J0216,J0217,J0218,J0219,J0220,J0221,J0222,J0223,J0224,J0225,J0226,J0227,J0228,J0229,J0230,J0231,J0232,J0233,J0241,J0242,J0243,J0244"

        FDWFLD(1, 2) = "X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X,X"

        ' Repeat counts: the 備考11 and 備考12 groups have 3, so ワーク参照1 returns three consecutive
        ' fields for them. Every other column has 1.
        FDWFLD(1, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,3,3,3,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,3,3,3,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"

        FDWFLD(1, 4) = "4,2,3,1,2,1,1,1,1,3,5,5,5,5,11,10,10,10,10,11,10,10,11,10,10,10,10,11,10,10,11,10,10,10,10,11,10,10,12,12,12,12,12,12,10,12,12,12,12,12,12,10,12,12,12,12,12,12,10,120,120,120,1,2,1,1,1,1,3,5,5,5,5,11,10,10,10,10,11,10,10,11,10,10,10,10,11,10,10,11,10,10,10,10,11,10,10,12,12,12,12,12,12,10,12,12,12,12,12,12,10,12,12,12,12,12,12,10,120,120,120,12,12,12,12,12,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,8,12,12,6,12,12,12,12,12,12,6,12,12,12,12,12,12,6,12,12,12,12,12,12,6,12,12,12,12,12,12,6,12,12,12,12,12,12,6,12,12,12,12,10,10,10,10,10,10,10,5,5,5,8,8,8,8"


        'JITKEY
        FDWFLD(2, 0) = "JITKEY"
        FDWFLD(2, 1) = "KEY,NENDO,TCD,HCD,REC,抽出番号"
        FDWFLD(2, 2) = "X,D,N,N,N,N"
        FDWFLD(2, 3) = "1,1,1,1,1,1"
        FDWFLD(2, 4) = "20,8,3,4,3,7"

        '1.保険者マスタ
        FDWFLD(3, 0) = "保険者マスタ"
        ' The order here matches the fields that 保険者マスタ_READ fills: TCD 0, HCD 1, DIV 4, TNM 6,
        ' HNM 7, SEL 11, OLDHCD 15, NEWHCD 16.
        FDWFLD(3, 1) = "TCD,HCD,HCD8,PARENTCD,DIV,DIVX,TNM,HNM,ZIP,ADD1,ADD2,SEL,SEL2,ZKM,OLDKBN,OLDHCD,NEWHCD"
        FDWFLD(3, 2) = "N,N,N,N,N,N,X,X,X,X,X,N,N,N,N,N,N"
        FDWFLD(3, 3) = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        FDWFLD(3, 4) = "3,4,9,4,2,2,8,20,8,30,30,2,2,2,2,4,4"

        保険者マスタ_READ()

        Dim strSQL As String = ""
        Dim myreader As System.Data.Odbc.OdbcDataReader = Nothing

        ' FILENAME starts with one empty record. If the query returns rows, the first Read resizes
        ' it to the same shape and fills it, so an empty table leaves one record of Nothing.
        ReDim FILENAME(6, 0)
        Dim FILE_CNT As Integer = -1
        Try

            strSQL = "SELECT * " _
                   & "FROM FILENAME"

            myreader = dbj.ExecuteSql2(strSQL, -1)

            If myreader.HasRows = True Then

                Do While myreader.Read
                    FILE_CNT = FILE_CNT + 1
                    ' ReDim Preserve can only grow the last dimension, which is why records run
                    ' along the second index. NULL columns leave that field Nothing.
                    ReDim Preserve FILENAME(6, FILE_CNT)

                    If IsDBNull(myreader("ファイル名")) = False Then
                        FILENAME(0, FILE_CNT) = myreader("ファイル名")
                    End If
                    If IsDBNull(myreader("NENDO")) = False Then
                        FILENAME(1, FILE_CNT) = myreader("NENDO")
                    End If
                    If IsDBNull(myreader("TCD")) = False Then
                        FILENAME(2, FILE_CNT) = myreader("TCD")
                    End If
                    If IsDBNull(myreader("HCD")) = False Then
                        FILENAME(3, FILE_CNT) = myreader("HCD")
                    End If
                    If IsDBNull(myreader("読込F")) = False Then
                        FILENAME(4, FILE_CNT) = myreader("読込F")
                    End If
                    If IsDBNull(myreader("SEQ")) = False Then
                        FILENAME(5, FILE_CNT) = myreader("SEQ")
                    End If
                Loop

            End If

        Catch ex As Exception
            Throw New Exception("FILENAME " & ex.Message, ex)
        Finally

            If myreader IsNot Nothing Then myreader.Dispose()
        End Try
    End Function

    Public Function FPD_IN(ByVal g開始年度 As String, ByVal g終了年度 As String, ByVal gPATH As String, ByVal gTCD As String) As Boolean
        Try

            Return False
        Catch ex As Exception
            Throw New Exception("FPD_IN " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Appends one JITKEY record per line of a fixed-width text file, taking characters 0 to 3 into
    ''' field 0, 50 to 51 into field 2 and 52 to 54 into field 3. It returns True when at least one
    ''' line was added, and False when the file is missing, has no lines or fails while reading.
    ''' </summary>
    Public Function DTIKEY01_2(ByVal gFILE As String) As Boolean
        '保険者追加2021/11/04

        DTIKEY01_2 = False

        Try

            If System.IO.File.Exists(gFILE) = False Then Return False

            Dim lineArry As String() = Nothing
            Dim line As String = ""

            ' The file is decoded with code page 932. The offsets used below count decoded
            ' characters, not bytes in the file.
            Dim sr = New System.IO.StreamReader(gFILE, System.Text.Encoding.GetEncoding(932))   '230207
            Dim strReader As String = sr.ReadToEnd()   '230207
            Dim datacntsave As Integer = 0
            Dim AddPos As Integer = -1      '追加したデータ数(赤のFDデータ)
            sr.Close()      '230207

            ' Lines split on CRLF. Reading stops at the first empty line, including the empty
            ' string after a final CRLF.
            lineArry = Split(strReader, vbCrLf)       '230207
            If JITKEY Is Nothing Then
                ReDim JITKEY(300, 0)
                datacntsave = 0
            Else
                ' On an existing array one record is added up front and datacntsave is set to the
                ' old record count. Example: 5 existing records (0 to 4) become 6, and the first
                ' line goes to index 5. This slot is added even when the file yields no lines.
                ReDim Preserve JITKEY(300, JITKEY.GetLength(1))
                datacntsave = JITKEY.GetLength(1) - 1
            End If


            'doループ ～ vbCrLf
            For cnt = 0 To lineArry.Length - 1
                If lineArry(cnt) = "" Then Exit For
                line = lineArry(cnt)
                AddPos = AddPos + 1
                '★ReDim　★処理必要
                If AddPos > 0 Then
                    ' From the second line on, each line adds one more record before it is
                    ' written, so record AddPos + datacntsave always exists.
                    ReDim Preserve JITKEY(300, JITKEY.GetLength(1))
                End If
                ' A line shorter than 55 characters makes Substring throw. The Catch returns
                ' False, but records appended before that line stay in JITKEY.
                JITKEY(0, AddPos + datacntsave) = line.Substring(0, 4).TrimEnd()
                JITKEY(2, AddPos + datacntsave) = line.Substring(50, 2).TrimEnd()
                JITKEY(3, AddPos + datacntsave) = line.Substring(52, 3).TrimEnd()
                '１レコード（件）取得
            Next

            If AddPos >= 0 Then
                DTIKEY01_2 = True
            End If
        Catch ex As Exception
            ' Errors are swallowed and reported only as False, unlike most methods here, which
            ' rethrow.
            DTIKEY01_2 = False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' JITKEY02 セット処理
    ''' </summary>
    ''' <returns></returns>
    Public Function DTIKEY02_2(ByVal g様式 As Integer) As Boolean
        ' DTIKEY02_2 rewrites every JITKEY record in place for output: field 1 becomes the
        ' four-character year from field 0 plus "0101", field 0 becomes "JS", and field 4 is
        ' cleared. Field 5 is cleared when g様式 is 1 and kept otherwise.
        DTIKEY02_2 = False
        Try
            'KEY
            For cnt = 0 To JITKEY.GetLength(1) - 1
                ' Field 1 must be built before field 0 is overwritten. Example: "2023" in field 0
                ' gives "20230101" in field 1. A second run fails because field 0 is then the
                ' two-character "JS", and a record whose field 0 is shorter than 4 characters or
                ' Nothing also throws.
                JITKEY(1, cnt) = JITKEY(0, cnt).Substring(0, 4) & "0101"
                JITKEY(0, cnt) = "JS"
                JITKEY(2, cnt) = JITKEY(2, cnt)
                JITKEY(3, cnt) = JITKEY(3, cnt)
                JITKEY(4, cnt) = ""
                JITKEY(5, cnt) = If(g様式 = 1, "", JITKEY(5, cnt))
            Next
            DTIKEY02_2 = True
        Catch ex As Exception
            Throw New Exception("DTIKEY02_2 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' JC01FI01 writes each selected JCY01FWI record into JCY0101. A record is selected when its
    ''' TCD/HCD pair exists in the 保険者マスタ database table, its year equals gﾈﾝﾄﾞ and its in-memory
    ''' 保険者マスタ SEL is 1. It returns True after the loop, False only when JCY01FWI was never loaded,
    ''' and rethrows any error.
    ''' </summary>
    Public Function JC01FI01(ByVal gﾈﾝﾄﾞ As String) As Boolean
        '保険者追加2021/11/04
        JC01FI01 = False
        Try
            If JCY01FWI Is Nothing Then Return False
            Dim strQuery As String = ""

            ' Records are processed in array order until the first record whose year field is
            ' Nothing or empty, such as the spare slot an append may leave at the end.
            For cnt = 0 To JCY01FWI.GetLength(1) - 1
                If JCY01FWI(0, cnt) Is Nothing OrElse JCY01FWI(0, cnt) = "" Then Exit For
                wTCD = Val(JCY01FWI(1, cnt))
                wHCD = Val(JCY01FWI(2, cnt))

                ' This existence check queries the database, while the SEL check below reads the
                ' in-memory array. Both are needed, so 保険者マスタ_READ should reflect the table.
                If Exist(1, CType(wHCD, Long), "保険者マスタ", "HCD", "TCD = " & wTCD) = True Then

                    ' wNengo is the four-character year plus "0101". Example: "2023" gives
                    ' "20230101", which is reshaped to "2023/01/01" and parsed. Assigning the Date
                    ' to a String formats it in the current culture, with a time part, and that
                    ' text is what goes into NENDO.
                    Dim wNengo As String = JCY01FWI(0, cnt) & "0101"
                    Dim wYMD As String = Date.Parse(wNengo.Substring(0, 4) & "/" & wNengo.Substring(4, 2) & "/" & wNengo.Substring(6, 2))
                    Dim ws_TCD As String
                    Dim ws_HCD As String
                    Dim CHKKEY As String

                    ' And does not short-circuit, so the in-memory SEL lookup runs even for rows
                    ' of another year. gﾈﾝﾄﾞ must arrive as the year with "/01/01" in this format.
                    ' "/" in a custom format is the current culture's date separator. ワーク参照2
                    ' returns text, which Val turns into a number for the comparison with 1.
                    If Date.Parse(JCY01FWI(0, cnt) & "/" & "01" & "/" & "01").ToString("yyyy/MM/dd") = gﾈﾝﾄﾞ And
                        Val(ワーク参照2("保険者マスタ", "SEL", "TCD=" & JCY01FWI(1, cnt) & " AND HCD=" & JCY01FWI(2, cnt), 1)) = 1 Then
                        '対象年度であれば
                        '------------------------------------------------------------------
                        ws_TCD = Val(JCY01FWI(1, cnt)).ToString("00")
                        ws_HCD = Val(JCY01FWI(2, cnt)).ToString("000")

                        ' CHKKEY is the year, six zeros, the two-digit TCD, the three-digit HCD
                        ' and "00". Example: 2023, TCD 12, HCD 34 give "20230000001203400". It
                        ' serves as the row key for both the UPDATE and the INSERT.
                        CHKKEY = Date.Parse(wYMD).ToString("yyyy") & "000000" & Val(ws_TCD).ToString("00") & Val(ws_HCD).ToString("000") & "00"

                        strQuery = ""
                        strQuery = strQuery & "UPDATE JCY0101"
                        strQuery = strQuery & "   SET "
                        strQuery = strQuery & "NENDO = '" & wYMD & "'"
                        strQuery = strQuery & ",TUKI = null"
                        strQuery = strQuery & ",TCD = " & Val(JCY01FWI(1, cnt)).ToString("00")
                        strQuery = strQuery & ",HCD = " & Val(JCY01FWI(2, cnt)).ToString("000")
                        strQuery = strQuery & ",DIV = 00"
                        strQuery = strQuery & ",CHKKEY = '" & CHKKEY & "'"
                        ' Record fields 121, 123, 124 and 125, filled by JC01FW from its four
                        ' 12-character slices, go to J0116, J0118, J0119 and J0120. Val turns
                        ' empty text into 0 and stops at the first non-numeric character, so
                        ' "1,234" would be written as 1.
                        strQuery = strQuery & ",J0116 = " & Val(JCY01FWI(121, cnt))
                        strQuery = strQuery & ",J0118 = " & Val(JCY01FWI(123, cnt))
                        strQuery = strQuery & ",J0119 = " & Val(JCY01FWI(124, cnt))
                        strQuery = strQuery & ",J0120 = " & Val(JCY01FWI(125, cnt))
                        strQuery = strQuery & ",SEL = 0"
                        strQuery = strQuery & ",CDATE = '" & Date.Today & "'"

                        strQuery = strQuery & " WHERE "
                        strQuery = strQuery & "CHKKEY = '" & CHKKEY & "'"

                        ' Update-then-insert: when the UPDATE reports no rows changed, the same
                        ' values are inserted. Each CHKKEY therefore ends up with one row from
                        ' this method. The INSERT's own result is not checked.
                        If dbj.ExecuteSql5(strQuery, -1) <= 0 Then
                            strQuery = ""
                            strQuery = strQuery & "Insert Into JCY0101"
                            strQuery = strQuery & "  ("
                            strQuery = strQuery & "NENDO"
                            strQuery = strQuery & ",TUKI"
                            strQuery = strQuery & ",TCD"
                            strQuery = strQuery & ",HCD"
                            strQuery = strQuery & ",DIV"
                            strQuery = strQuery & ",CHKKEY"
                            strQuery = strQuery & ",J0116"
                            strQuery = strQuery & ",J0118"
                            strQuery = strQuery & ",J0119"
                            strQuery = strQuery & ",J0120"
                            strQuery = strQuery & ",SEL"
                            strQuery = strQuery & ",CDATE"
                            strQuery = strQuery & ") Values  ("
                            strQuery = strQuery & " '" & wYMD & "'"
                            strQuery = strQuery & ", null"
                            strQuery = strQuery & "," & Val(JCY01FWI(1, cnt)).ToString("00")
                            strQuery = strQuery & "," & Val(JCY01FWI(2, cnt)).ToString("000")
                            strQuery = strQuery & "," & "00"
                            strQuery = strQuery & ",'" & CHKKEY & "'"
                            strQuery = strQuery & "," & Val(JCY01FWI(121, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(123, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(124, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(125, cnt))
                            strQuery = strQuery & "," & "0"
                            strQuery = strQuery & ", '" & Date.Today & "'"
                            strQuery = strQuery & ")"
                            dbj.ExecuteSql5(strQuery, -1)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("JC01FI01 " & ex.Message, ex)
        End Try
        ' Reached only when the loop finishes, so the result is True whether or not any record was
        ' written.
        JC01FI01 = True
    End Function

    ''' <summary>
    ''' JC01FI02 uses the same selection and update-then-insert flow as JC01FI01, writing to JCY0102
    ''' with a wider field set. Every record field it reads (126 to 161, 165 to 169, 171 to 176 and
    ''' 234 to 237) is filled by JC01FW.
    ''' </summary>
    Public Function JC01FI02(ByVal gﾈﾝﾄﾞ As String) As Boolean
        '保険者追加2021/11/04
        JC01FI02 = False
        Try
            If JCY01FWI Is Nothing Then Return False
            Dim strQuery As String = ""

            For cnt = 0 To JCY01FWI.GetLength(1) - 1
                If JCY01FWI(0, cnt) Is Nothing OrElse JCY01FWI(0, cnt) = "" Then Exit For
                wTCD = Val(JCY01FWI(1, cnt))
                wHCD = Val(JCY01FWI(2, cnt))

                If Exist(1, CType(wHCD, Long), "保険者マスタ", "HCD", "TCD = " & wTCD) = True Then

                    Dim wNengo As String = JCY01FWI(0, cnt) & "0101"
                    Dim wYMD As String = Date.Parse(wNengo.Substring(0, 4) & "/" & wNengo.Substring(4, 2) & "/" & wNengo.Substring(6, 2))
                    Dim ws_TCD As String
                    Dim ws_HCD As String
                    Dim CHKKEY As String

                    ' Here the text from ワーク参照2 is compared with 1 without Val, so it is converted
                    ' to a number for the comparison. An empty result, meaning no matching
                    ' in-memory record, raises a conversion error that ends the whole call,
                    ' whereas JC01FI01 treats it as 0.
                    If Date.Parse(JCY01FWI(0, cnt) & "/" & "01" & "/" & "01").ToString("yyyy/MM/dd") = gﾈﾝﾄﾞ And
                        ワーク参照2("保険者マスタ", "SEL", "TCD=" & JCY01FWI(1, cnt) & " AND HCD=" & JCY01FWI(2, cnt), 1) = 1 Then
                        '対象年度であれば
                        '------------------------------------------------------------------
                        ws_TCD = Val(JCY01FWI(1, cnt)).ToString("00")
                        ws_HCD = Val(JCY01FWI(2, cnt)).ToString("000")

                        CHKKEY = Date.Parse(wYMD).ToString("yyyy") & "000000" & Val(ws_TCD).ToString("00") & Val(ws_HCD).ToString("000") & "00"
                        strQuery = ""
                        strQuery = strQuery & "UPDATE JCY0102"
                        strQuery = strQuery & "   SET "
                        strQuery = strQuery & "NENDO = '" & wYMD & "'"
                        strQuery = strQuery & ",TUKI = null"
                        strQuery = strQuery & ",TCD = " & Val(JCY01FWI(1, cnt)).ToString("00")
                        strQuery = strQuery & ",HCD = " & Val(JCY01FWI(2, cnt)).ToString("000")
                        strQuery = strQuery & ",DIV = 00"
                        strQuery = strQuery & ",CHKKEY = '" & CHKKEY & "'"
                        ' Fields 126 to 176 go to the J column with the same number: J0126 takes
                        ' field 126 and J0176 takes field 176. Fields 162 to 164 and 170 are
                        ' skipped.
                        strQuery = strQuery & ",J0126 = " & Val(JCY01FWI(126, cnt))
                        strQuery = strQuery & ",J0127 = " & Val(JCY01FWI(127, cnt))
                        strQuery = strQuery & ",J0128 = " & Val(JCY01FWI(128, cnt))
                        strQuery = strQuery & ",J0129 = " & Val(JCY01FWI(129, cnt))
                        strQuery = strQuery & ",J0130 = " & Val(JCY01FWI(130, cnt))
                        strQuery = strQuery & ",J0131 = " & Val(JCY01FWI(131, cnt))
                        strQuery = strQuery & ",J0132 = " & Val(JCY01FWI(132, cnt))
                        strQuery = strQuery & ",J0133 = " & Val(JCY01FWI(133, cnt))
                        strQuery = strQuery & ",J0134 = " & Val(JCY01FWI(134, cnt))
                        strQuery = strQuery & ",J0135 = " & Val(JCY01FWI(135, cnt))
                        strQuery = strQuery & ",J0136 = " & Val(JCY01FWI(136, cnt))
                        strQuery = strQuery & ",J0137 = " & Val(JCY01FWI(137, cnt))
                        strQuery = strQuery & ",J0138 = " & Val(JCY01FWI(138, cnt))
                        strQuery = strQuery & ",J0139 = " & Val(JCY01FWI(139, cnt))
                        strQuery = strQuery & ",J0140 = " & Val(JCY01FWI(140, cnt))
                        strQuery = strQuery & ",J0141 = " & Val(JCY01FWI(141, cnt))
                        strQuery = strQuery & ",J0142 = " & Val(JCY01FWI(142, cnt))
                        strQuery = strQuery & ",J0143 = " & Val(JCY01FWI(143, cnt))
                        strQuery = strQuery & ",J0144 = " & Val(JCY01FWI(144, cnt))
                        strQuery = strQuery & ",J0145 = " & Val(JCY01FWI(145, cnt))
                        strQuery = strQuery & ",J0146 = " & Val(JCY01FWI(146, cnt))
                        strQuery = strQuery & ",J0147 = " & Val(JCY01FWI(147, cnt))
                        strQuery = strQuery & ",J0148 = " & Val(JCY01FWI(148, cnt))
                        strQuery = strQuery & ",J0149 = " & Val(JCY01FWI(149, cnt))
                        strQuery = strQuery & ",J0150 = " & Val(JCY01FWI(150, cnt))
                        strQuery = strQuery & ",J0151 = " & Val(JCY01FWI(151, cnt))
                        strQuery = strQuery & ",J0152 = " & Val(JCY01FWI(152, cnt))
                        strQuery = strQuery & ",J0153 = " & Val(JCY01FWI(153, cnt))
                        strQuery = strQuery & ",J0154 = " & Val(JCY01FWI(154, cnt))
                        strQuery = strQuery & ",J0155 = " & Val(JCY01FWI(155, cnt))
                        strQuery = strQuery & ",J0156 = " & Val(JCY01FWI(156, cnt))
                        strQuery = strQuery & ",J0157 = " & Val(JCY01FWI(157, cnt))
                        strQuery = strQuery & ",J0158 = " & Val(JCY01FWI(158, cnt))
                        strQuery = strQuery & ",J0159 = " & Val(JCY01FWI(159, cnt))
                        strQuery = strQuery & ",J0160 = " & Val(JCY01FWI(160, cnt))
                        strQuery = strQuery & ",J0161 = " & Val(JCY01FWI(161, cnt))
                        strQuery = strQuery & ",J0165 = " & Val(JCY01FWI(165, cnt))
                        strQuery = strQuery & ",J0166 = " & Val(JCY01FWI(166, cnt))
                        strQuery = strQuery & ",J0167 = " & Val(JCY01FWI(167, cnt))
                        strQuery = strQuery & ",J0168 = " & Val(JCY01FWI(168, cnt))
                        strQuery = strQuery & ",J0169 = " & Val(JCY01FWI(169, cnt))
                        strQuery = strQuery & ",J0171 = " & Val(JCY01FWI(171, cnt))
                        strQuery = strQuery & ",J0172 = " & Val(JCY01FWI(172, cnt))
                        strQuery = strQuery & ",J0173 = " & Val(JCY01FWI(173, cnt))
                        strQuery = strQuery & ",J0174 = " & Val(JCY01FWI(174, cnt))
                        strQuery = strQuery & ",J0175 = " & Val(JCY01FWI(175, cnt))
                        strQuery = strQuery & ",J0176 = " & Val(JCY01FWI(176, cnt))
                        'JFS
                        strQuery = strQuery & ",J0241 = " & Val(JCY01FWI(234, cnt))
                        ' The last four amounts break the numbering: fields 234 to 237 go to J0241
                        ' to J0244.
                        strQuery = strQuery & ",J0242 = " & Val(JCY01FWI(235, cnt))
                        strQuery = strQuery & ",J0243 = " & Val(JCY01FWI(236, cnt))
                        strQuery = strQuery & ",J0244 = " & Val(JCY01FWI(237, cnt))

                        strQuery = strQuery & ",SEL = 0"
                        strQuery = strQuery & ",CDATE = '" & Date.Today & "'"

                        strQuery = strQuery & " WHERE "
                        strQuery = strQuery & "CHKKEY = '" & CHKKEY & "'"

                        ' The INSERT lists the same columns in the same order as the UPDATE's SET,
                        ' so a change to one list needs the same change in the other.
                        If dbj.ExecuteSql5(strQuery, -1) <= 0 Then
                            strQuery = ""
                            strQuery = strQuery & "Insert Into JCY0102"
                            strQuery = strQuery & "  ("
                            strQuery = strQuery & "NENDO"
                            strQuery = strQuery & ",TUKI"
                            strQuery = strQuery & ",TCD"
                            strQuery = strQuery & ",HCD"
                            strQuery = strQuery & ",DIV"
                            strQuery = strQuery & ",CHKKEY"
                            strQuery = strQuery & ",J0126"
                            strQuery = strQuery & ",J0127"
                            strQuery = strQuery & ",J0128"
                            strQuery = strQuery & ",J0129"
                            strQuery = strQuery & ",J0130"
                            strQuery = strQuery & ",J0131"
                            strQuery = strQuery & ",J0132"
                            strQuery = strQuery & ",J0133"
                            strQuery = strQuery & ",J0134"
                            strQuery = strQuery & ",J0135"
                            strQuery = strQuery & ",J0136"
                            strQuery = strQuery & ",J0137"
                            strQuery = strQuery & ",J0138"
                            strQuery = strQuery & ",J0139"
                            strQuery = strQuery & ",J0140"
                            strQuery = strQuery & ",J0141"
                            strQuery = strQuery & ",J0142"
                            strQuery = strQuery & ",J0143"
                            strQuery = strQuery & ",J0144"
                            strQuery = strQuery & ",J0145"
                            strQuery = strQuery & ",J0146"
                            strQuery = strQuery & ",J0147"
                            strQuery = strQuery & ",J0148"
                            strQuery = strQuery & ",J0149"
                            strQuery = strQuery & ",J0150"
                            strQuery = strQuery & ",J0151"
                            strQuery = strQuery & ",J0152"
                            strQuery = strQuery & ",J0153"
                            strQuery = strQuery & ",J0154"
                            strQuery = strQuery & ",J0155"
                            strQuery = strQuery & ",J0156"
                            strQuery = strQuery & ",J0157"
                            strQuery = strQuery & ",J0158"
                            strQuery = strQuery & ",J0159"
                            strQuery = strQuery & ",J0160"
                            strQuery = strQuery & ",J0161"
                            strQuery = strQuery & ",J0165"
                            strQuery = strQuery & ",J0166"
                            strQuery = strQuery & ",J0167"
                            strQuery = strQuery & ",J0168"
                            strQuery = strQuery & ",J0169"
                            strQuery = strQuery & ",J0171"
                            strQuery = strQuery & ",J0172"
                            strQuery = strQuery & ",J0173"
                            strQuery = strQuery & ",J0174"
                            strQuery = strQuery & ",J0175"
                            strQuery = strQuery & ",J0176"
                            'JFS
                            strQuery = strQuery & ",J0241"
                            strQuery = strQuery & ",J0242"
                            strQuery = strQuery & ",J0243"
                            strQuery = strQuery & ",J0244"

                            strQuery = strQuery & ",SEL"
                            strQuery = strQuery & ",CDATE"
                            strQuery = strQuery & ") Values  ("
                            strQuery = strQuery & " '" & wYMD & "'"
                            strQuery = strQuery & ", null"
                            strQuery = strQuery & "," & Val(JCY01FWI(1, cnt)).ToString("00")
                            strQuery = strQuery & "," & Val(JCY01FWI(2, cnt)).ToString("000")
                            strQuery = strQuery & "," & "00"
                            strQuery = strQuery & ",'" & CHKKEY & "'"
                            strQuery = strQuery & "," & Val(JCY01FWI(126, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(127, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(128, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(129, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(130, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(131, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(132, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(133, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(134, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(135, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(136, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(137, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(138, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(139, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(140, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(141, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(142, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(143, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(144, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(145, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(146, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(147, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(148, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(149, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(150, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(151, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(152, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(153, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(154, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(155, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(156, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(157, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(158, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(159, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(160, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(161, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(165, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(166, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(167, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(168, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(169, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(171, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(172, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(173, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(174, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(175, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(176, cnt))

                            strQuery = strQuery & "," & Val(JCY01FWI(234, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(235, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(236, cnt))
                            strQuery = strQuery & "," & Val(JCY01FWI(237, cnt))

                            strQuery = strQuery & "," & "0"
                            strQuery = strQuery & ", '" & Date.Today & "'"
                            strQuery = strQuery & ")"
                            dbj.ExecuteSql5(strQuery, -1)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("JC01FI02 " & ex.Message, ex)
        End Try
        JC01FI02 = True
    End Function

    ''' <summary>
    ''' JC01FW appends one JCY01FWI record per line of a fixed-width file, reading the year, TCD,
    ''' HCD and a set of amounts from fixed character offsets. File reading, appending and error
    ''' handling are the same as in DTIKEY01_2. It returns True when at least one line was added.
    ''' </summary>
    Public Function JC01FW(ByVal gFILE As String) As Boolean
        '保険者追加2021/11/04

        JC01FW = False

        Try

            If System.IO.File.Exists(gFILE) = False Then Return False

            Dim lineArry As String() = Nothing
            Dim line As String = ""

            Dim sr = New System.IO.StreamReader(gFILE, System.Text.Encoding.GetEncoding(932))   '230207
            Dim strReader As String = sr.ReadToEnd()   '230207
            Dim datacntsave As Integer = 0
            Dim AddPos As Integer = -1      '追加したデータ数(赤のFDデータ)
            sr.Close()      '230207

            lineArry = Split(strReader, vbCrLf)       '230207
            ' The record array is 301 fields wide, wider than the JCY01FWI layout, and new records
            ' are appended after any already loaded until ワーク削除 clears them.
            If JCY01FWI Is Nothing Then
                ReDim JCY01FWI(300, 0)
                datacntsave = 0
            Else
                ReDim Preserve JCY01FWI(300, JCY01FWI.GetLength(1))
                datacntsave = JCY01FWI.GetLength(1) - 1
            End If


            'doループ ～ vbCrLf
            For cnt = 0 To lineArry.Length - 1
                If lineArry(cnt) = "" Then Exit For
                line = lineArry(cnt)
                AddPos = AddPos + 1
                '★ReDim　★処理必要
                If AddPos > 0 Then
                    ReDim Preserve JCY01FWI(300, JCY01FWI.GetLength(1))
                End If
                ' Characters 0 to 3 hold the year, 50 to 51 the TCD and 52 to 54 the HCD.
                ' Characters 4 to 49 and 55 to 56 are not read.
                JCY01FWI(0, AddPos + datacntsave) = line.Substring(0, 4).TrimEnd()
                JCY01FWI(1, AddPos + datacntsave) = line.Substring(50, 2).TrimEnd()
                JCY01FWI(2, AddPos + datacntsave) = line.Substring(52, 3).TrimEnd()
                '2025/01/14 ここはもどす
                JCY01FWI(147, AddPos + datacntsave) = line.Substring(57, 7).TrimEnd()
                ' From character 57 the line holds 7-character amounts. The array index they go to
                ' follows no simple order: 147 to 155, 171 to 176, 146, and then 234 to 237 from
                ' character 169 on.
                JCY01FWI(148, AddPos + datacntsave) = line.Substring(64, 7).TrimEnd()
                JCY01FWI(149, AddPos + datacntsave) = line.Substring(71, 7).TrimEnd()
                JCY01FWI(150, AddPos + datacntsave) = line.Substring(78, 7).TrimEnd()
                JCY01FWI(151, AddPos + datacntsave) = line.Substring(85, 7).TrimEnd()
                JCY01FWI(152, AddPos + datacntsave) = line.Substring(92, 7).TrimEnd()
                JCY01FWI(153, AddPos + datacntsave) = line.Substring(99, 7).TrimEnd()
                JCY01FWI(154, AddPos + datacntsave) = line.Substring(106, 7).TrimEnd()
                JCY01FWI(155, AddPos + datacntsave) = line.Substring(113, 7).TrimEnd()
                JCY01FWI(171, AddPos + datacntsave) = line.Substring(120, 7).TrimEnd()
                JCY01FWI(172, AddPos + datacntsave) = line.Substring(127, 7).TrimEnd()
                JCY01FWI(173, AddPos + datacntsave) = line.Substring(134, 7).TrimEnd()
                JCY01FWI(174, AddPos + datacntsave) = line.Substring(141, 7).TrimEnd()
                JCY01FWI(175, AddPos + datacntsave) = line.Substring(148, 7).TrimEnd()
                JCY01FWI(176, AddPos + datacntsave) = line.Substring(155, 7).TrimEnd()
                JCY01FWI(146, AddPos + datacntsave) = line.Substring(162, 7).TrimEnd()
                'JFS
                JCY01FWI(234, AddPos + datacntsave) = line.Substring(169, 7).TrimEnd()
                ' The slices continue in 7-character steps: 127 to 135 from 197, 156 to 161 from
                ' 260, 126 at 302, 137 to 145 from 309, 165 to 169 from 372 and 136 at 407.
                JCY01FWI(235, AddPos + datacntsave) = line.Substring(176, 7).TrimEnd()
                JCY01FWI(236, AddPos + datacntsave) = line.Substring(183, 7).TrimEnd()
                JCY01FWI(237, AddPos + datacntsave) = line.Substring(190, 7).TrimEnd()
                '2025/01/14
                JCY01FWI(127, AddPos + datacntsave) = line.Substring(197, 7).TrimEnd()
                JCY01FWI(128, AddPos + datacntsave) = line.Substring(204, 7).TrimEnd()
                JCY01FWI(129, AddPos + datacntsave) = line.Substring(211, 7).TrimEnd()
                JCY01FWI(130, AddPos + datacntsave) = line.Substring(218, 7).TrimEnd()
                JCY01FWI(131, AddPos + datacntsave) = line.Substring(225, 7).TrimEnd()
                JCY01FWI(132, AddPos + datacntsave) = line.Substring(232, 7).TrimEnd()
                JCY01FWI(133, AddPos + datacntsave) = line.Substring(239, 7).TrimEnd()
                JCY01FWI(134, AddPos + datacntsave) = line.Substring(246, 7).TrimEnd()
                JCY01FWI(135, AddPos + datacntsave) = line.Substring(253, 7).TrimEnd()
                JCY01FWI(156, AddPos + datacntsave) = line.Substring(260, 7).TrimEnd()
                JCY01FWI(157, AddPos + datacntsave) = line.Substring(267, 7).TrimEnd()
                JCY01FWI(158, AddPos + datacntsave) = line.Substring(274, 7).TrimEnd()
                JCY01FWI(159, AddPos + datacntsave) = line.Substring(281, 7).TrimEnd()
                JCY01FWI(160, AddPos + datacntsave) = line.Substring(288, 7).TrimEnd()
                JCY01FWI(161, AddPos + datacntsave) = line.Substring(295, 7).TrimEnd()
                JCY01FWI(126, AddPos + datacntsave) = line.Substring(302, 7).TrimEnd()
                JCY01FWI(137, AddPos + datacntsave) = line.Substring(309, 7).TrimEnd()
                JCY01FWI(138, AddPos + datacntsave) = line.Substring(316, 7).TrimEnd()
                JCY01FWI(139, AddPos + datacntsave) = line.Substring(323, 7).TrimEnd()
                JCY01FWI(140, AddPos + datacntsave) = line.Substring(330, 7).TrimEnd()
                JCY01FWI(141, AddPos + datacntsave) = line.Substring(337, 7).TrimEnd()
                JCY01FWI(142, AddPos + datacntsave) = line.Substring(344, 7).TrimEnd()
                JCY01FWI(143, AddPos + datacntsave) = line.Substring(351, 7).TrimEnd()
                JCY01FWI(144, AddPos + datacntsave) = line.Substring(358, 7).TrimEnd()
                JCY01FWI(145, AddPos + datacntsave) = line.Substring(365, 7).TrimEnd()
                JCY01FWI(165, AddPos + datacntsave) = line.Substring(372, 7).TrimEnd()
                JCY01FWI(166, AddPos + datacntsave) = line.Substring(379, 7).TrimEnd()
                JCY01FWI(167, AddPos + datacntsave) = line.Substring(386, 7).TrimEnd()
                JCY01FWI(168, AddPos + datacntsave) = line.Substring(393, 7).TrimEnd()
                JCY01FWI(169, AddPos + datacntsave) = line.Substring(400, 7).TrimEnd()
                JCY01FWI(136, AddPos + datacntsave) = line.Substring(407, 7).TrimEnd()
                ' The last four slices are 12 characters wide, at 414, 426, 438 and 450, so a line
                ' must be at least 462 characters long. These fields feed JC01FI01's J0116 and
                ' J0118 to J0120.
                JCY01FWI(121, AddPos + datacntsave) = line.Substring(414, 12).TrimEnd()
                JCY01FWI(123, AddPos + datacntsave) = line.Substring(426, 12).TrimEnd()
                JCY01FWI(124, AddPos + datacntsave) = line.Substring(438, 12).TrimEnd()
                JCY01FWI(125, AddPos + datacntsave) = line.Substring(450, 12).TrimEnd()
                '１レコード（件）取得
            Next

            ' AddPos is -1 only when the first line was empty, so any appended line makes the
            ' result True.
            If AddPos >= 0 Then
                JC01FW = True
            End If
        Catch ex As Exception
            ' As in DTIKEY01_2, a short line or read error returns False, and records already
            ' appended are kept.
            JC01FW = False
        Finally

        End Try

    End Function

End Class
