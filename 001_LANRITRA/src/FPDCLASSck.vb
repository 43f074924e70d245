' Part of FPDCLASSck that opens and closes an ODBC connection, shifts dates, turns Gregorian dates
' into era strings, and matches rows between named two-dimensional string tables. Open stores the
' connection object in DBC, which the three GetWareki functions query against the GENGO table and
' which Close releases, so Open must come first and Close last. gBack picks the wrapper class in
' Open and decides disposal in Close, so it must be set before Open and left unchanged until
' Close. HYOU_SEARCH_FPD reads table field layouts from FDWFLD and gets the tables themselves
' through OBJ_SET.
Imports Microsoft.VisualBasic
Imports CHKIB.ExtensionMethods
Imports CHKIB.Common
Imports System.Data.Odbc
Imports System.Web
Imports CHKIB.OdbcDbIf

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Declared As Object, so every call on it is late-bound and resolved on whichever wrapper Open
    ''' created.
    ''' </summary>
    Public DBC As Object                          'DBアクセスクラス
    ''' <summary>
    ''' Read by both Open overloads to choose OdbcDbIf2 over OdbcDbIf, and by Close to skip Dispose.
    ''' </summary>
    Public gBack As Boolean = False               'True:DBBack処理

    ''' <summary>
    ''' Set True only after Connect succeeds and set False only after Disconnect and any Dispose
    ''' succeed.
    ''' </summary>
    Private ConFlg As Boolean = False             'DB接続フラグ

    '#########################################
    '　基本情報
    '#########################################
    Public OUTCNT As Integer = 0            'TABLE定義数
    Public CONTL(,) As String = Nothing     'CONTｻｰﾊﾞｰﾚｲｱｳﾄﾃｰﾌﾞﾙ
    Public CONTLWK(,) As String = Nothing   'CONTｻｰﾊﾞｰﾚｲｱｳﾄ情報(ﾜｰｸ)
    Public NETWK(,) As String = Nothing     'ﾈｯﾄｻｰﾊﾞｰレイアウト情報
    Public 入力WK(,) As String = Nothing     'ﾈｯﾄｻｰﾊﾞｰレイアウト情報

#Region "検診帳票"
    ''' <summary>
    ''' Each table is indexed (row, column); the ones named in OBJ_SET can be compared by
    ''' HYOU_SEARCH_FPD, whose column positions come from the matching FDWFLD row.
    ''' </summary>
    Public 様式2HWK(,) As String = Nothing
    Public 様式22HWK(,) As String = Nothing
    Public 様式23HWK(,) As String = Nothing
    Public 様式24HWK(,) As String = Nothing
    Public 様式23H0WK(,) As String = Nothing
    Public 様式21HF12WK(,) As String = Nothing
    Public 様式21HF13WK(,) As String = Nothing
    Public 様式21HF1WK(,) As String = Nothing
    Public 様式21HF2WK(,) As String = Nothing
    Public 様式21HF32WK(,) As String = Nothing
    Public 様式21HF3WK(,) As String = Nothing
    Public 様式21HF42WK(,) As String = Nothing
    Public 様式21HF43WK(,) As String = Nothing
    Public 様式21HF4WK(,) As String = Nothing
    Public 様式22HF12WK(,) As String = Nothing
    Public 様式22HF13WK(,) As String = Nothing
    Public 様式22HF1WK(,) As String = Nothing
    Public 様式22HF2WK(,) As String = Nothing
    Public 様式22HF32WK(,) As String = Nothing
    Public 様式22HF3WK(,) As String = Nothing
    Public 様式22HF42WK(,) As String = Nothing
    Public 様式22HF43WK(,) As String = Nothing
    Public 様式22HF4WK(,) As String = Nothing
    Public 様式23HF012W(,) As String = Nothing
    Public 様式23HF01WK(,) As String = Nothing
    Public 様式23HF02WK(,) As String = Nothing
    Public 様式23HF03WK(,) As String = Nothing
    Public 様式23HF042W(,) As String = Nothing
    Public 様式23HF04WK(,) As String = Nothing
    Public 様式24HF1WK(,) As String = Nothing
    Public 様式24HF2WK(,) As String = Nothing
    Public 様式3HWK(,) As String = Nothing
    Public 基盤安定表WK(,) As String = Nothing
    Public 様式1HWK(,) As String = Nothing
#End Region

    '#########################################
    '　変換情報
    '#########################################

    '読込選択マスタ
    Public 読込選択表(,) As String = Nothing

    '1.保番マスタコード

#Region "帳票"
    Public 様式24H0WK(,) As String = Nothing
    Public 様式24HF01WK(,) As String = Nothing
    Public 様式24HF012WK(,) As String = Nothing
    Public 様式24HF013WK(,) As String = Nothing
    Public 様式24HF02WK(,) As String = Nothing
    Public 様式24HF03WK(,) As String = Nothing
    Public 様式24HF032WK(,) As String = Nothing
    Public 様式24HF04WK(,) As String = Nothing
    Public 様式24HF042WK(,) As String = Nothing
    Public 様式24HF043WK(,) As String = Nothing
#End Region


    '#########################################
    '　帳票TABLE定義
    '#########################################

    Public FDWFLD(,) As Object


    Public Sub New()

        ' Gives 104 rows of 6 columns; HYOU_SEARCH_FPD treats column 0 as a table name and column
        ' 1 as that table's comma-separated field names, and scans only rows 0 to 70.
        ReDim FDWFLD(103, 5)

    End Sub

    '#########################################
    '　DB OPEN処理
    '#########################################
    Public Function Open() As Boolean

        ' The wrapper class is chosen again on every call, so a later Open replaces DBC with a new
        ' object.
        If gBack = True Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If

        ' Never returned as False: success returns True and any failure is rethrown with the "Open
        ' " prefix and the original as inner exception.
        Open = False

        Try
            'DB接続
            DBC.Connect()

            ConFlg = True

            Return True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as the parameterless Open, except that pDsn is passed to Connect to choose the data
    ''' source.
    ''' </summary>
    Public Function Open(pDsn As String) As Boolean


        If gBack = True Then
            DBC = New OdbcDbIf2
        Else
            DBC = New OdbcDbIf
        End If

        Open = False

        Try
            'DB接続
            DBC.Connect(pDsn)

            ConFlg = True

            Return True

        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    '#########################################
    '　DB CLOSE処理
    '#########################################
    Public Function Close() As Boolean


        Close = False

        Try
            'DB切断
            DBC.Disconnect()

            ' Only the OdbcDbIf object is disposed; with gBack True the OdbcDbIf2 object is just
            ' disconnected.
            If gBack = False Then
                DBC.Dispose()
            End If

            ConFlg = False

            Return True

        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

    End Function

    '#########################################
    '　日付 年月　和暦日付換算
    '#########################################

    Public Function HIdukeWA(pDate As String, KAZU As String, pYM As String) As String
        ' Shifts a date by KAZU units of the kind named in pYM and returns the result as text; no
        ' era conversion happens here.
        Dim wHizuke As String
        Dim mHizuke As DateTime

        wHizuke = pDate

        Try
            ' Empty input is returned as it is without parsing.
            If pDate = "" Then
                HIdukeWA = wHizuke
                Exit Function
            End If

            ' An 8-character value such as "20200501" becomes "2020/05/01" so that DateTime.Parse
            ' accepts it; other lengths are parsed as given.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            mHizuke = DateTime.Parse(pDate)

            If pYM = "Y" Then
                ' KAZU is a String converted implicitly for AddYears and AddMonths and explicitly
                ' with CInt for AddDays, so non-numeric text throws and is rethrown with the
                ' "HizukeWa " prefix.
                mHizuke = mHizuke.AddYears(KAZU)
            End If
            If pYM = "M" Then
                mHizuke = mHizuke.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                mHizuke = mHizuke.AddDays(CInt(KAZU))
            End If

            ' Any pYM other than "Y", "M" or "D" leaves the date unchanged, but it is still
            ' reformatted by DateTime.ToString in the current culture.
            wHizuke = mHizuke.ToString
            HIdukeWA = wHizuke

        Catch ex As Exception
            Throw New Exception("HizukeWa " & ex.Message, ex)
        Finally

        End Try

        Return HIdukeWA

    End Function

    '#########################################
    '　西暦を和暦に変換する
    '#########################################

    Public Function GetWareki(pDate As String) As String


        Dim wrk2 As String = ""
        Dim sGENGO As String = ""
        Dim sSDATE As String

        Dim wHizuke As String


        GetWareki = ""

        ' The parsed date as yyyyMMdd is compared as text against SDATE and EDATE, so the GENGO
        ' columns must hold the same 8-digit form for the range test to work.
        wHizuke = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim dr As OdbcDataReader = Nothing

        Dim wSql As String = ""


        wSql = "Select * FROM GENGO" &
                " Where SDATE <= '" & wHizuke & "'" &
                " AND EDATE >= '" & wHizuke & "';"
        Try


            dr = DBC.ExecuteSql2(wSql)

            ' With no matching era row the function returns "".
            If dr.HasRows = True Then
                dr.Read()
                sGENGO = dr("GENGO")
                sSDATE = dr("SDATE")

                sSDATE = sSDATE.Substring(0, 4)

                ' The era year is the input year minus the era's start year plus one, padded to
                ' two digits; for example, input "2020/05/01" with an SDATE starting "2019" gives
                ' 2020 - 2019 + 1 = "02". The year is taken from the first four characters of
                ' pDate, so pDate must begin with a four-digit year.
                sSDATE = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(sSDATE) + 1).ToString("00")

                ' The result starts with two spaces, then the era name, a space and the two-digit
                ' year.
                wrk2 = "  " & sGENGO & " " & sSDATE

                GetWareki = wrk2

            End If

            dr.Dispose()
            Return GetWareki


        Catch ex As Exception
            Throw New Exception("GetWareki " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    '#########################################
    '　西暦(YM)を和暦に変換する
    '#########################################

    Public Function GetWarekiYM(pDate As String) As String


        Dim wrk2 As String = ""
        Dim sGENGO As String = ""
        Dim sSDATE As String

        Dim wHizuke As String


        GetWarekiYM = ""

        wHizuke = DateTime.Parse(pDate).ToString("yyyyMMdd")

        Dim dr As OdbcDataReader = Nothing

        Dim wSql As String = ""


        wSql = "Select * FROM GENGO" &
                " Where SDATE <= '" & wHizuke & "'" &
                " AND EDATE >= '" & wHizuke & "';"
        Try


            dr = DBC.ExecuteSql2(wSql)

            If dr.HasRows = True Then
                dr.Read()
                sGENGO = dr("GENGO")
                sSDATE = dr("SDATE")

                sSDATE = sSDATE.Substring(0, 4)

                ' Same era-year arithmetic as GetWareki; for example, 2020 in an era starting in
                ' 2019 gives "02".
                sSDATE = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(sSDATE) + 1).ToString("00")

                ' The month is read from characters 6 and 7 of pDate, so input like "2020/05"
                ' gives a year and month run together, such as "0205", after the era name.
                wrk2 = "  " & sGENGO & " " & sSDATE & pDate.Substring(5, 2)

                GetWarekiYM = wrk2

            End If


            Return GetWarekiYM

        Catch ex As Exception
            Throw New Exception("GetWarekiYM " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

    End Function

    '#########################################
    '　西暦を和暦変換しフォーマット化する
    '#########################################

    Public Function GetWareki2(pDate As String, FMT As String) As String


        Dim wrk2 As String = ""
        Dim sGENGO As String = ""
        Dim sSDATE As String

        Dim wHizuke As String = ""
        Dim wFMT As String = ""

        GetWareki2 = ""

        Dim dr As OdbcDataReader = Nothing

        Dim wSql As String = ""

        wHizuke = DateTime.Parse(pDate).ToString("yyyyMMdd")

        ' Uppercasing makes the tokens case-insensitive, but it also uppercases any literal
        ' letters in the template.
        wFMT = FMT.ToUpper


        wSql = "Select * FROM GENGO" &
                " Where SDATE <= '" & wHizuke & "'" &
                " AND EDATE >= '" & wHizuke & "';"
        Try


            dr = DBC.ExecuteSql2(wSql)

            If dr.HasRows = True Then
                dr.Read()
                sGENGO = dr("GENGO")
                sSDATE = dr("SDATE")

                sSDATE = sSDATE.Substring(0, 4)

                ' Unlike GetWareki, the year is kept unpadded here and padded only when JJ is
                ' replaced.
                sSDATE = CStr(Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(sSDATE) + 1)

                wrk2 = wFMT

                ' Replacement runs GG, JJ, MM, DD in that order, so an era name containing any of
                ' these letters would itself be rewritten; for example, template "GGJJ.MM.DD" for
                ' 2020/05/01 in an era starting in 2019 gives the era name followed by "02.05.01".
                wrk2 = wrk2.Replace("GG", sGENGO)
                wrk2 = wrk2.Replace("JJ", Val(sSDATE).ToString("00"))
                ' Month and day come from the parsed date rather than from pDate, so they do not
                ' depend on how pDate is written.
                wrk2 = wrk2.Replace("MM", wHizuke.Substring(4, 2))
                wrk2 = wrk2.Replace("DD", wHizuke.Substring(6, 2))
                If wFMT.IndexOf("ZM") >= 0 Then
                    ' Val strips the leading zero and Right keeps two characters, so month "05"
                    ' becomes " 5" and "12" becomes "12".
                    Dim zrwork As String = " " & Val(wHizuke.Substring(4, 2)).ToString
                    zrwork = Right(zrwork, 2)
                    wrk2 = wrk2.Replace("ZM", zrwork)
                End If
                If wFMT.IndexOf("ZD") >= 0 Then
                    Dim zdwork As String = " " & Val(wHizuke.Substring(6, 2)).ToString
                    zdwork = Right(zdwork, 2)
                    wrk2 = wrk2.Replace("ZD", zdwork)
                End If
                GetWareki2 = wrk2
            End If


        Catch ex As Exception
            ' With no matching era row GetWareki2 returns "". Errors are rethrown with the prefix
            ' "GetWarekiYM2 ", not with this function's own name.
            Throw New Exception("GetWarekiYM2 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try

        Return GetWareki2

    End Function


    ''' <summary>
    ''' RTN1 is never changed from False, and the Boolean is converted to a String on return, so
    ''' callers receive "False".
    ''' </summary>
    Public Function DSPFLG(SRTWK(,) As String, CNT As Integer) As String

        Dim RTN1 As Boolean = False

        Dim i As Integer
        Dim idx(2) As Integer
        Dim TableID(2) As Integer
        Dim mojiID(2) As Integer
        Dim icnt(2) As Integer
        Dim lenID(2) As Integer
        Dim posID(2) As Integer

        Return RTN1

    End Function

    ''' <summary>
    ''' Returns the index of the first row in table SAKI whose key columns equal those of row
    ''' MOTO_POS in table MOTO, or -1 when no row matches. Both names must appear in FDWFLD rows 0
    ''' to 70 and in OBJ_SET.
    ''' </summary>
    Public Function HYOU_SEARCH_FPD(MOTO As String, MOTO_POS As Integer, SAKI As String, KEY_ITEM() As String) As Integer
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim FROM_SET As Object = New Object
        Dim TO_SET As Object = New Object
        Dim RAY_GPOS() As Integer = Nothing
        Dim RAY_RPOS() As Integer = Nothing
        Dim RAY_STR() As String = Nothing
        Dim RAY_MAX As Integer = -1
        Dim RAY_MAX2 As Integer = -1
        Dim GMOJI As String = ""
        HYOU_SEARCH_FPD = -1


        Try

            ' The first key position found overwrites element 0, and each later match grows the
            ' array by one with ReDim Preserve.
            ReDim RAY_GPOS(0)  'チェック元（戻り）
            ReDim RAY_RPOS(0)  'チェック先（戻り）


            For i = 0 To 70
                If FDWFLD(i, 0) = MOTO Then
                    GMOJI = FDWFLD(i, 1)
                    ' For SRTWK the existing NENDO and TUKI are renamed first, so that 年度 and 年月
                    ' can take those names without the new names being renamed again.
                    If MOTO = "SRTWK" Then
                        GMOJI = GMOJI.Replace("NENDO", "NENDO1")
                        GMOJI = GMOJI.Replace("年度", "NENDO")
                        GMOJI = GMOJI.Replace("TUKI", "TUKI1")
                        GMOJI = GMOJI.Replace("年月", "TUKI")
                    End If

                    RAY_STR = GMOJI.Split(",")
                    ' Key positions are recorded in KEY_ITEM order and paired by order with SAKI's
                    ' positions, so every key must exist in both field lists for the compared
                    ' columns to line up. For example, MOTO fields "A,B,C", SAKI fields "X,C,A"
                    ' and keys {A,C} compare MOTO columns 0 and 2 with SAKI columns 2 and 1.
                    For ii = 0 To KEY_ITEM.Length - 1


                        For j = 0 To RAY_STR.Length - 1
                            If RAY_STR(j) = KEY_ITEM(ii) Then
                                RAY_MAX = RAY_MAX + 1
                                ReDim Preserve RAY_GPOS(RAY_MAX)
                                RAY_GPOS(RAY_MAX) = j
                                Exit For
                            End If
                        Next
                    Next

                    Exit For
                End If
            Next
            For i = 0 To 70
                If FDWFLD(i, 0) = SAKI Then

                    RAY_STR = FDWFLD(i, 1).split(",")
                    For ii = 0 To KEY_ITEM.Length - 1


                        For j = 0 To RAY_STR.Length - 1
                            If RAY_STR(j) = KEY_ITEM(ii) Then
                                RAY_MAX2 = RAY_MAX2 + 1
                                ReDim Preserve RAY_RPOS(RAY_MAX2)
                                RAY_RPOS(RAY_MAX2) = j
                                Exit For
                            End If
                        Next
                    Next

                    Exit For
                End If
            Next


            FROM_SET = OBJ_SET(MOTO)
            TO_SET = OBJ_SET(SAKI)
            Dim FLG As String = ""
            RAY_MAX = -1
            ' If no key was found in SAKI, RAY_MAX2 stays -1, the inner loop never runs, FLG stays
            ' empty and the function returns -1.
            For i = 0 To TO_SET.GetLength(0) - 1
                FLG = ""
                For j = 0 To RAY_MAX2
                    ' Values are compared late-bound between the two tables; the first mismatching
                    ' key clears FLG and moves on to the next SAKI row.
                    If TO_SET(i, RAY_RPOS(j)) <> FROM_SET(MOTO_POS, RAY_GPOS(j)) Then
                        FLG = ""
                        Exit For
                    End If
                    FLG = "1"
                    ' RAY_MAX is reused here to hold the candidate SAKI row, and it becomes the
                    ' return value only if every key matched.
                    RAY_MAX = i
                Next
                If FLG = "1" Then
                    Exit For
                End If
            Next

            If FLG = "1" Then
                HYOU_SEARCH_FPD = RAY_MAX
            End If
        Catch ex As Exception
            Throw New Exception("HYOU_SEARCH_FPD " & ex.Message, ex)
        End Try

    End Function



    ''' <summary>
    ''' Maps a table name to the array field of the same name and returns that array itself, so
    ''' changes made through the result affect the field.
    ''' </summary>
    Private Function OBJ_SET(CNAME As String) As Object

        ' Names not listed below return a plain Object, so the GetLength call in HYOU_SEARCH_FPD
        ' fails and the error is rethrown with that function's prefix.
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
            Case "様式23H0WK"
                OBJ_SET = 様式23H0WK
            Case "様式24HWK"
                OBJ_SET = 様式24HWK
            Case "様式1HWK"
                OBJ_SET = 様式1HWK
            Case "様式3HWK"
                OBJ_SET = 様式3HWK
            Case "様式21HF1WK"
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
            Case "様式24H0WK"
                OBJ_SET = 様式24H0WK
            Case "様式24HF01WK"
                OBJ_SET = 様式24HF01WK
            Case "様式24HF02WK"
                OBJ_SET = 様式24HF02WK
            Case "様式24HF03WK"
                OBJ_SET = 様式24HF03WK
            Case "様式24HF04WK"
                OBJ_SET = 様式24HF04WK
        End Select
    End Function

End Class
