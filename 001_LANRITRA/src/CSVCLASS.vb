' Provides shared database helpers for one ODBC connection held in DBC, plus a set of
' two-dimensional string work tables that other code fills. Open must run before any query method,
' and Close releases the connection; gBack decides which interface Open builds and whether Close
' disposes it. GetWareki, GetWarekiYM and GetWareki2 turn a Gregorian date into era text by
' looking up the GENGO table row whose date range holds it. Refer and Refer2 build a one-value
' SELECT from caller-supplied fragments, with Refer using GetValue to map nulls to "0" or "".
' HYOU_SEARCH_FPD uses the field lists in FDWFLD and the arrays returned by OBJ_SET to find a
' matching row between two work tables.
Option Explicit On

Imports System.Data
Imports System.Data.Odbc
Imports LANRITRA.modStd
Imports LANRITRA.modGen
Imports Microsoft.VisualBasic.FileIO


Partial Public Class CSVCLASS

    ''' <summary>
    ''' Set this before Open and keep it unchanged until Close: when True, Open creates an OdbcDbIf2
    ''' and Close skips Dispose; when False, Open creates an OdbcDbIf and Close disposes it.
    ''' </summary>
    Public gBack As Boolean = False         'edit 1207

    ''' <summary>
    ''' Becomes True only after Connect returns without an exception, and False only after
    ''' Disconnect (and Dispose, if run) succeed.
    ''' </summary>
    Private ConFlg As Boolean = False
    Public OUTCNT As Int32 = 0
    '画面ファンクション定義
    '共通
    Public CONTL As String(,)
    Public CONTLWK As String(,)
    Public NETWK As String(,)
    Public 入力WK As String(,)
    '各請求書ワークテーブル  2016/10
    Public 様式2HWK As String(,)

    Public 様式22HWK As String(,)
    Public 様式23HWK As String(,)
    Public 様式24HWK As String(,)
    Public 様式23H0WK As String(,)       'ADD 2011/10/17
    Public 様式21HF12WK As String(,)     'ADD 2013/01/08
    Public 様式21HF13WK As String(,)     'ADD 2015/11/11
    Public 様式21HF1WK As String(,)      'ADD 2014/10/23
    Public 様式21HF2WK As String(,)      'ADD 2014/10/23
    Public 様式21HF32WK As String(,)      'ADD 2013/01/08
    Public 様式21HF3WK As String(,)      'ADD 2013/01/08
    Public 様式21HF42WK As String(,)      'ADD 2013/01/08
    Public 様式21HF43WK As String(,)      'ADD 2015/11/11
    Public 様式21HF4WK As String(,)      'ADD 2013/01/08
    Public 様式22HF12WK As String(,)
    Public 様式22HF13WK As String(,)
    Public 様式22HF1WK As String(,)
    Public 様式22HF2WK As String(,)
    Public 様式22HF32WK As String(,)
    Public 様式22HF3WK As String(,)
    Public 様式22HF42WK As String(,)
    Public 様式22HF43WK As String(,)
    Public 様式22HF4WK As String(,)
    Public 様式23HF012W As String(,)
    Public 様式23HF01WK As String(,)
    Public 様式23HF02WK As String(,)
    Public 様式23HF03WK As String(,)
    Public 様式23HF042W As String(,)
    Public 様式23HF04WK As String(,)
    Public 様式24HF1WK As String(,)
    Public 様式24HF2WK As String(,)

    Public 様式3HWK As String(,)         'ADD 2013/01/16

    Public 基盤安定表WK As String(,)    'ADD 2018/01/23
    Public 様式1HWK As String(,)    'ADD 2018/01/23

    '20120409
    Public 読込選択表 As String(,)
    Public 保険者マスタ As String(,)

    Public CHKCNT As Integer = 0
    ''' <summary>
    ''' Each row pairs a table name in column 0 with its comma-separated field list in column 1.
    ''' HYOU_SEARCH_FPD scans only rows 0 to 70 of the 101 rows allocated.
    ''' </summary>
    Public FDWFLD(100, 5) As Object

    Public Function Open() As Boolean

        '２０１８．０２．０１
        If gBack = True Then        '2018/02/02
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        '-----------------------------
        Open = False
        ' Open either returns True or throws with the message prefixed by "Open ", so callers
        ' never see a False result.
        Try
            Call DBC.Connect()
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
    End Function
    '                pDsnParam : ODBCデータソース名
    '================================Open================================

    Function Open(ByVal pDsn As String) As Boolean

        '２０１８．０２．０１
        If gBack = True Then        '2018/02/02
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If
        '-----------------------------
        Open = False
        Try
            ' Same as the parameterless Open, except that the named ODBC data source is passed to
            ' Connect.
            Call DBC.Connect(pDsn)
            ConFlg = True
            Open = True
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
    End Function
    '=================================Close===============================
    Function Close() As Boolean

        Close = False

        Try
            ' Disconnect runs first in both modes; the object is disposed only for the OdbcDbIf
            ' built when gBack is False.
            DBC.Disconnect()
            If gBack = False Then
                DBC.Dispose()
            End If
            ConFlg = False
            Close = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Shifts a date by KAZU years, months or days, chosen by pYM "Y", "M" or "D"; any other pYM
    ''' returns the parsed date unchanged. An empty pDate is returned as is. The result comes from
    ''' Date.ToString(), so it is a Gregorian date and time in the current culture's format, not era
    ''' text.
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String,
       ByVal KAZU As String,
       ByVal pYM As String) As String
        Dim WDATE As String

        WDATE = pDate           ' 和暦
        Try
            If pDate = "" Then

                HIdukeWA = WDATE
                Exit Function
            End If

            ' An eight-character value such as "20200131" becomes "2020/01/31" so that Date.Parse
            ' accepts it; other lengths are parsed as given.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim [cDate] As Date = Date.Parse(pDate)
            If pYM = "Y" Then
                ' KAZU is a string that is converted implicitly here. Example: "20200131" with
                ' KAZU "1" and pYM "M" gives 2020/02/29, because AddMonths clamps the day to the
                ' end of the shorter month.
                [cDate] = [cDate].AddYears(KAZU)
            End If
            If pYM = "M" Then
                [cDate] = [cDate].AddMonths(KAZU)
            End If
            If pYM = "D" Then
                [cDate] = [cDate].AddDays(CInt(KAZU))
            End If
            '
            WDATE = [cDate].ToString()

            HIdukeWA = WDATE
            Exit Function
        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns two spaces, the era name, a space and the two-digit era year, or "" when no GENGO
    ''' row covers the date. The era year is the input's first four characters minus the row's SDATE
    ''' year plus one, so pDate must start with a four-digit year. Example: with SDATE starting
    ''' "2019", "2020/03/15" gives era year "02".
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String
        GetWareki = ""
        Dim GENGO As String = ""
        Dim YYYY As String = ""     '
        Dim SYYYY As String

        ' The range test compares quoted eight-digit strings, so it orders correctly only when
        ' SDATE and EDATE use the same yyyyMMdd text form.
        Dim CYYYY As String = Date.Parse(pDate).ToString("yyyyMMdd")


        Dim DBCR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "Select * FROM GENGO Where SDATE <= '" & CYYYY & "' AND EDATE >= '" & CYYYY & "';"
        Try
            DBCR = DBC.ExecuteSql2(SQLSTR)
            If DBCR.HasRows = True Then
                ' Only the first matching row is read; if ranges overlap, any later rows are
                ' ignored.
                Call DBCR.Read()
                GENGO = DBCR("GENGO")
                SYYYY = DBCR("SDATE")
                SYYYY = SYYYY.Substring(0, 4)
                YYYY = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(SYYYY) + 1).ToString("00")
                GetWareki = "  " & GENGO & " " & YYYY
            End If
            DBCR.Dispose()
            Exit Function
        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If DBCR IsNot Nothing Then DBCR.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Works like GetWareki but appends the two-digit month directly after the era year, with no
    ''' separator.
    ''' </summary>
    Public Function GetWarekiYM(ByVal pDate As String) As String
        GetWarekiYM = ""
        Dim GENGO As String = ""
        Dim YYYY As String = ""     '
        Dim SYYYY As String

        Dim CYYYY As String = Date.Parse(pDate).ToString("yyyyMMdd")


        Dim DBCR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "Select * FROM GENGO Where SDATE <= '" & CYYYY & "' AND EDATE >= '" & CYYYY & "';"
        Try
            DBCR = DBC.ExecuteSql2(SQLSTR)
            If DBCR.HasRows = True Then
                Call DBCR.Read()
                GENGO = DBCR("GENGO")
                SYYYY = DBCR("SDATE")
                SYYYY = SYYYY.Substring(0, 4)
                YYYY = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(SYYYY) + 1).ToString("00")
                ' Month is taken from the parsed date, so "2020/3/15" gives the era year followed
                ' by "03", as "2020/03/15" does.
                GetWarekiYM = "  " & GENGO & " " & YYYY & CYYYY.Substring(4, 2)
            End If

            Exit Function
        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If DBCR IsNot Nothing Then DBCR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds era text from a pattern: GG is the era name, JJ the two-digit era year, MM and DD the
    ''' zero-padded month and day, and ZM and ZD the month and day padded with a space. FMT is
    ''' upper-cased first, so tokens match in any case and any other Latin letters come out
    ''' upper-case. Example: "GGJJ年ZM月ZD日" for 2020/03/05, with an era that starts in 2019, gives
    ''' the era name, then "02年 3月 5日".
    ''' </summary>
    Public Function GetWareki2(ByVal pDate As String, FMT As String) As String

        GetWareki2 = ""
        Dim WRK As String = ""
        Dim GENGO As String = ""
        Dim YYYY As String = ""     '
        Dim SYYYY As String

        Dim CYYYY As String = ""
        Dim FMTY As String = ""
        CYYYY = Date.Parse(pDate).ToString("yyyyMMdd")
        FMTY = FMT.ToUpper
        Dim DBCR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        SQLSTR = "Select * FROM GENGO Where SDATE <= '" & CYYYY & "' AND EDATE >= '" & CYYYY & "';"
        Try
            DBCR = DBC.ExecuteSql2(SQLSTR)
            If DBCR.HasRows = True Then
                Call DBCR.Read()
                GENGO = DBCR("GENGO")
                SYYYY = DBCR("SDATE")
                SYYYY = SYYYY.Substring(0, 4)
                YYYY = Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(SYYYY) + 1
                WRK = FMTY
                WRK = WRK.Replace("GG", GENGO)
                WRK = WRK.Replace("JJ", Val(YYYY).ToString("00"))
                ' MM is replaced before ZM and ZD, so a lone "ZM" survives this step because it
                ' holds only one M.
                WRK = WRK.Replace("MM", CYYYY.Substring(4, 2))
                WRK = WRK.Replace("DD", CYYYY.Substring(6, 2))

                If FMTY.IndexOf("ZM") >= 0 Then
                    ' Val drops the leading zero, and Right keeps two characters, so March becomes
                    ' " 3" and December stays "12".
                    Dim KMM As String : KMM = " " & Val(CYYYY.Substring(4, 2)).ToString
                    KMM = Right(KMM, 2)
                    WRK = WRK.Replace("ZM", KMM)
                End If
                '
                If FMTY.IndexOf("ZD") >= 0 Then
                    Dim KDD As String : KDD = " " & Val(CYYYY.Substring(6, 2)).ToString
                    KDD = Right(KDD, 2)
                    WRK = WRK.Replace("ZD", KDD)
                End If
                '
                GetWareki2 = WRK
            End If

            Exit Function
        Catch ex As Exception
            ' The message prefix here reads "GetWarekiYM2", which does not match the method name,
            ' so search logs by that text.
            Throw New Exception("GetWarekiYM2 " & ex.Message, ex)
        Finally
            If DBCR IsNot Nothing Then DBCR.Dispose()
        End Try
    End Function

    '設定エリア---------------------------
    '20120410 設定表示追加 
    Public Function DSPFLG(ByVal SRTWK As String(,), ByVal CNT As Integer) As String
        DSPFLG = False

        Dim POS(2) As Integer
        Dim TBLOCX(2) As Integer
        Dim TBLOCY(2) As Integer
        Dim TBLSIZX(2) As Integer
        Dim TBLSIZY(2) As Integer
        Dim TBLCNT(2) As Integer

    End Function
    'コード開始位置詳細検索=====================================================================
    Public Function HYOU_SEARCH_FPD(ByVal MOTO As String,
                            ByVal MOTO_POS As Integer,
                            ByVal SAKI As String,
                            ByVal KEY_ITEM() As String) As Integer
        Dim CNT As Integer = 0
        Dim SAKI_ARYEA As Object = New Object
        Dim MOTO_ARYEA As Object = New Object
        Dim SAKI_POSNO() As Integer = Nothing       ' 検索先項目位置
        Dim MOTO_POSNO() As Integer = Nothing       ' 検索もと項目位置
        Dim SAKI_ITEM() As String
        Dim SAKI_ITEMCNT As Integer = -1
        Dim MOTO_ITEMCNT As Integer = -1
        Dim FDATA As String = ""

        HYOU_SEARCH_FPD = -1
        Try

            ' Each array starts with one slot and its counter at -1, so the first key found
            ' overwrites slot 0.
            ReDim SAKI_POSNO(0)
            ReDim MOTO_POSNO(0)

            CNT = 0
            Do
                If MOTO = FDWFLD(CNT, 0) Then
                    FDATA = FDWFLD(CNT, 1)
                    'ADD 20120409 開始 -----------------------------------
                    If MOTO = "SRTWK" Then
                        ' The order matters: an existing NENDO is renamed to NENDO1 before 年度
                        ' becomes NENDO, so a key "NENDO" matches the 年度 column. Reversing these
                        ' steps would turn the new NENDO into NENDO1 as well. TUKI and 年月 follow
                        ' the same pattern.
                        FDATA = FDATA.Replace("NENDO", "NENDO1")
                        FDATA = FDATA.Replace("年度", "NENDO")
                        FDATA = FDATA.Replace("TUKI", "TUKI1")
                        FDATA = FDATA.Replace("年月", "TUKI")
                    End If
                    'ADD 20120409 終了 -----------------------------------
                    SAKI_ITEM = FDATA.Split(",")
                    ' For each key, the first field with exactly that name is taken. A key that is
                    ' absent from one list is skipped there, so pairs of positions line up only
                    ' when every key appears in both tables' lists.
                    For I As Integer = 0 To KEY_ITEM.Length - 1
                        For K As Integer = 0 To SAKI_ITEM.Length - 1
                            If SAKI_ITEM(K) = KEY_ITEM(I) Then
                                '           [検索先探し() = A]
                                SAKI_ITEMCNT = SAKI_ITEMCNT + 1
                                ReDim Preserve SAKI_POSNO(SAKI_ITEMCNT)
                                SAKI_POSNO(SAKI_ITEMCNT) = K
                                Exit For
                            End If
                        Next K
                    Next I
                    Exit Do
                End If

                CNT = CNT + 1
            Loop Until CNT > 70
            CNT = 0
            Do
                If SAKI = FDWFLD(CNT, 0) Then
                    SAKI_ITEM = FDWFLD(CNT, 1).split(",")
                    For I As Integer = 0 To KEY_ITEM.Length - 1
                        For K As Integer = 0 To SAKI_ITEM.Length - 1
                            If SAKI_ITEM(K) = KEY_ITEM(I) Then
                                MOTO_ITEMCNT = MOTO_ITEMCNT + 1
                                ReDim Preserve MOTO_POSNO(MOTO_ITEMCNT)
                                MOTO_POSNO(MOTO_ITEMCNT) = K
                                Exit For
                            End If
                        Next K
                    Next I
                    Exit Do
                End If
                CNT = CNT + 1
            Loop Until CNT > 70

            ' 検索もと（検索キー）判定

            SAKI_ARYEA = OBJ_SET(MOTO)
            MOTO_ARYEA = OBJ_SET(SAKI)

            Dim WFLG As String = "" 'FLAG
            SAKI_ITEMCNT = -1
            For CNT = 0 To MOTO_ARYEA.GetLength(0) - 1
                WFLG = ""
                ' When no keys were found, MOTO_ITEMCNT is -1, this loop never runs, WFLG stays
                ' empty and the result is -1.
                For ITEI As Integer = 0 To MOTO_ITEMCNT
                    ' Every key must match; the first mismatch clears the flag and moves on to the
                    ' next row. Example: with keys {"A","B"}, a row that matches only A is
                    ' rejected.
                    If MOTO_ARYEA(CNT, MOTO_POSNO(ITEI)) <> SAKI_ARYEA(MOTO_POS, SAKI_POSNO(ITEI)) Then
                        WFLG = ""
                        Exit For
                    Else
                        WFLG = "1"
                        '    [テーブル行取得] = CNT
                        SAKI_ITEMCNT = CNT
                    End If
                Next ITEI
                If WFLG = "1" Then
                    Exit For
                End If
            Next CNT
            If WFLG = "1" Then
                HYOU_SEARCH_FPD = SAKI_ITEMCNT
            End If
            '
            Exit Function
        Catch ex As Exception
            Throw New Exception("HYOU_SEARCH_FPD " & ex.Message, ex)
        End Try
        '
    End Function

    ''' <summary>
    ''' Maps a work table name to its field, returning a bare New Object for any name not listed.
    ''' </summary>
    Private Function OBJ_SET(CNAME As String) As Object
        OBJ_SET = New Object
        Select Case CNAME
            Case "保険者マスタ"
                OBJ_SET = 保険者マスタ
            Case "CONTLWK"
                OBJ_SET = CONTLWK
            Case "CONTL"
                OBJ_SET = CONTL
            Case "様式2HWK"
                OBJ_SET = 様式2HWK
            Case "様式22HWK"
                OBJ_SET = 様式22HWK
            Case "様式23H0WK"       'ADD 2011/10/14
                OBJ_SET = 様式23H0WK
            Case "様式24HWK"
                OBJ_SET = 様式24HWK
            Case "様式1HWK"
                OBJ_SET = 様式1HWK
            Case "様式3HWK"         'add 2013/01/16
                OBJ_SET = 様式3HWK
            Case "様式21HF1WK"      'edit 2013/01/08
                OBJ_SET = 様式21HF1WK
            Case "様式21HF2WK"
                OBJ_SET = 様式21HF2WK
            Case "様式21HF3WK"
                OBJ_SET = 様式21HF3WK
            Case "様式21HF4WK"
                OBJ_SET = 様式21HF4WK
            Case "様式22HF1WK"
                OBJ_SET = 様式22HF1WK
            Case "様式22HF2WK"
                OBJ_SET = 様式22HF2WK
            Case "様式22HF3WK"
                OBJ_SET = 様式22HF3WK
            Case "様式22HF4WK"
                OBJ_SET = 様式22HF4WK
            Case "様式23HF01WK"
                OBJ_SET = 様式23HF01WK
            Case "様式23HF02WK"
                OBJ_SET = 様式23HF02WK
            Case "様式23HF03WK"
                OBJ_SET = 様式23HF03WK
            Case "様式23HF04WK"
                OBJ_SET = 様式23HF04WK
            Case "様式24HF1WK"
                OBJ_SET = 様式24HF1WK
            Case "様式24HF2WK"
                OBJ_SET = 様式24HF2WK
        End Select

    End Function
    '変更点（令和 対応）------------------------------------------------------------end

    Public Function Refer(ByVal pTable As String,
                       ByVal pItem As String,
                       Optional ByVal pCond As String = "") As String
        ' Runs "SELECT pItem FROM pTable [Where pCond];" with both fragments inserted verbatim, so
        ' callers must supply valid SQL text. The result is the first row's value as text. When
        ' there is no row or the value is null, the result is "0" for numeric items and ""
        ' otherwise.
        Refer = ""
        Dim ARI_FLG As Boolean = False
        Dim DBCR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim GYO As DataTable = New DataTable
        Dim COLUMN_TYPENAME As String
        Dim NUM_FLG As Boolean = False
        ' Any "+" or "-", or a "*" or "/" followed by a space, marks the item as an expression.
        ' The expression gets the alias "item" and is treated as numeric. Example: "KIN1-KIN2"
        ' becomes "KIN1-KIN2 As item". A hyphen inside a plain name triggers this too.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            ARI_FLG = True
            NUM_FLG = True
            pItem += " As item"      'ITEMが引き算をしている場合の対応
        End If

        SQLSTR = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            SQLSTR = SQLSTR & " Where " & pCond
        End If
        SQLSTR = SQLSTR & ";"

        Try
            'ADD 2013/02/01
            If ARI_FLG = False Then
                GYO = DBC.GetSchema(pTable.ToLower)
                For I As Integer = 0 To GYO.Rows.Count - 1
                    ' The match compares the lower-cased item with COLUMN_NAME. If no column
                    ' matches, NUM_FLG stays False, so a missing row yields "".
                    If GYO.Rows(I).Item("COLUMN_NAME").ToString = pItem.ToLower Then
                        COLUMN_TYPENAME = GYO.Rows(I).Item("TYPE_NAME")
                        'ADD 2015/11/02 日付をおくれるようにする
                        If COLUMN_TYPENAME.IndexOf("varchar", StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or COLUMN_TYPENAME.IndexOf("char", StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or COLUMN_TYPENAME.IndexOf("Date", StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or COLUMN_TYPENAME.IndexOf("time", StringComparison.OrdinalIgnoreCase) >= 0 _
                            Or COLUMN_TYPENAME.IndexOf("timestamp", StringComparison.OrdinalIgnoreCase) >= 0 Then 'edit 2015/11/02 char追加
                            NUM_FLG = False
                        Else
                            NUM_FLG = True
                        End If
                        Exit For
                    End If
                Next
            End If
            '-----------------------------------------------------------------
            DBCR = DBC.ExecuteSql2(SQLSTR)
            If DBCR.HasRows = True Then
                Call DBCR.Read()
                If ARI_FLG = True Then
                    Refer = GetValue(DBCR, "item", NUM_FLG)
                Else
                    Refer = GetValue(DBCR, pItem, NUM_FLG)
                End If
            Else
                If NUM_FLG = True Then
                    Refer = "0"
                Else
                    Refer = ""
                End If
            End If
            DBCR.Dispose()
        Catch ex As Exception
            ' Unlike the other methods, this message omits ex.Message; the original error is still
            ' kept as the inner exception.
            Throw New Exception("Refer", ex)
        Finally
            If DBCR IsNot Nothing Then DBCR.Dispose()
        End Try
    End Function

    '        pCond   : 条件

    Public Function Refer2(ByVal pTable As String,
                           ByVal pItem As String,
                           Optional ByVal pCond As String = "") As Decimal
        '================================Refer2================================

        Refer2 = 0
        Dim DBCR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim GYO As DataTable = New DataTable

        ' The alias does not affect the result, because the value is read by index 0 below.
        If pItem.IndexOf("+") >= 0 Or pItem.IndexOf("-") >= 0 Or pItem.IndexOf("* ") >= 0 Or pItem.IndexOf("/ ") >= 0 Then
            pItem += " As item"      'ITEMが引き算をしている場合の対応
        End If

        SQLSTR = "SELECT " & pItem & " FROM " & pTable
        If pCond <> "" Then
            SQLSTR = SQLSTR & " Where " & pCond
        End If
        SQLSTR = SQLSTR & ";"

        Try
            ' Returns the first column of the first row converted to Decimal, or 0 when there are
            ' no rows. A database null in that column fails the Decimal conversion and is rethrown
            ' as a Refer2 exception.
            DBCR = DBC.ExecuteSql2(SQLSTR)
            If DBCR.HasRows = True Then
                Call DBCR.Read()
                Refer2 = DBCR(0)
            End If
            DBCR.Dispose()
        Catch ex As Exception
            Throw New Exception("Refer2 " & ex.Message, ex)
        Finally
            If DBCR IsNot Nothing Then DBCR.Dispose()
        End Try
    End Function

    '================================GetValue================================

    ' データを取得して返す。
    '
    ' <param name="MyReader"> DB読み込み用オブジェクト </param>
    ' <param name="strName">   [in] 項目名 </param>
    '
    ' <returns> 取得したデータです。 </returns>
    Public Function GetValue(ByVal myReader As OdbcDataReader,
    ByVal strName As String, pNum As Boolean) As String
        ' Looks up the column by name, so strName must match a column or alias in the result, as
        ' "item" does for expressions. A null becomes "0" when pNum is True and "" otherwise; any
        ' other value is converted with ToString.
        GetValue = ""
        Dim Ordinal As Integer = 0

        ' 項目の位置を取得
        Ordinal = myReader.GetOrdinal(strName)
        ' データを取得して返す
        ' 取得したデータが無い場合は、NULL が返ります。
        If myReader.IsDBNull(Ordinal) Then
            If pNum = True Then
                GetValue = "0"
            Else
                GetValue = ""
            End If
        Else
            GetValue = myReader.GetValue(Ordinal).ToString()
        End If
    End Function

End Class
