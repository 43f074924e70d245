' Recomputes per-row presence flags in 月年有無表, marks rows in 状況F, and supplies helpers for
' existence checks, date shifting and era-year strings read from the GENGO table. NS削4 drives the
' main flow: it reads the matching 月年有無表 rows and, for each one, calls the Db-taking Exist
' overload once per source table, then builds a single UPDATE from the answers. NS前, the first
' Exist overload and GetWarekiYM run on the class-level db, and only NS前 connects and disconnects
' it itself. GetWareki opens its own OdbcDbIf instead. All SQL is assembled by string
' concatenation, so Date arguments enter the text in their default string form.
Option Explicit On

Imports System.Data.Odbc
Imports GALDATEC.modString

Partial Public Class NanClass
    '-------------------------------------------------------------------------------
    '　順位とらせ
    '-------------------------------------------------------------------------------
    Public Function NS削4(Db As OdbcDbIf, ByVal gTCD As Integer, ByVal gSYYYY As Date, ByVal gEYYYY As Date, ByVal g選択 As Integer) As Boolean
        ' Returns True once every selected row has been updated. Any failure is rethrown wrapped
        ' with the "NS削4 " prefix, and the reader is disposed in Finally either way.
        Dim StrSql As String = ""
        Dim OdbcReader As OdbcDataReader = Nothing
        Try

            StrSql = ""
            StrSql &= " SELECT * FROM 月年有無表 as t1"
            ' Rows are limited to NENDO between the two dates, the given TCD and DIV '2'. When g選択
            ' is 0 the subquery is irrelevant and every such row qualifies. When g選択 is 1, only
            ' rows whose 保険者マスタ entry has SEL=1 qualify. Any other g選択 value makes both branches
            ' false, so nothing is selected.
            StrSql &= "  WHERE t1.NENDO between " & "'" & gSYYYY & "'" & " AND " & "'" & gEYYYY & "'" & " AND TCD=" & gTCD & " AND t1.DIV='2'" _
                                              & " AND ((" & g選択 & "  = 0) OR (SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD) =1 AND " & g選択 & "=1) "
            ' This reader stays open while the Exist queries and the per-row UPDATE run on the
            ' same Db inside the loop.
            OdbcReader = Db.ExecuteSql2(StrSql, -1)
            If OdbcReader.HasRows Then
                While OdbcReader.Read()
                    ' Reset for each row. It counts how many of the 21 source tables hold a
                    ' matching row, so it ends between 0 and 21.
                    Dim WTotal As Integer = 0
                    '合計
                    StrSql = ""
                    StrSql &= "UPDATE 月年有無表"
                    StrSql &= "   SET FLG01 = "

                    ' Exist with pKbn=1 is True when the table has at least one row with this
                    ' row's NENDO, TCD and HCD. That answer becomes the 1 or 0 written to the flag
                    ' and also feeds WTotal.
                    If Exist(Db, 1, "NENA0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    ' Flag numbers do not follow table-name order; for example, FLG09 comes from
                    ' NENB3 and FLG21 from NENB02. Any change to a flag must keep its table
                    ' pairing intact.
                    StrSql &= "   ,FLG02 = "
                    If Exist(Db, 1, "NENB0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG03 = "
                    If Exist(Db, 1, "NENB2", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG04 = "
                    If Exist(Db, 1, "NENC0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG05 = "
                    If Exist(Db, 1, "NEND0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG06 = "
                    If Exist(Db, 1, "NENE0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG07 = "
                    If Exist(Db, 1, "NENF0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG08 = "
                    If Exist(Db, 1, "NENG0", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG09 = "
                    If Exist(Db, 1, "NENB3", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG10 = "
                    If Exist(Db, 1, "NENE2", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG11 = "
                    If Exist(Db, 1, "NENE3", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG12 = "
                    If Exist(Db, 1, "NENC02", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG13 = "
                    If Exist(Db, 1, "NENC03", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG14 = "
                    If Exist(Db, 1, "NENC04", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG15 = "
                    If Exist(Db, 1, "NENF02", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG16 = "
                    If Exist(Db, 1, "NENF03", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG17 = "
                    If Exist(Db, 1, "NENF04", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG18 = "
                    If Exist(Db, 1, "NENB4", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG19 = "
                    If Exist(Db, 1, "NENC05", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If

                    StrSql &= "   ,FLG20 = "
                    If Exist(Db, 1, "NENF05", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If
                    StrSql &= "   ,FLG21 = "
                    If Exist(Db, 1, "NENB02", "HCD", "NENDO=" & "'" & OdbcReader.Item("NENDO") & "'" & " AND TCD=" & OdbcReader.Item("TCD") & " AND HCD = " & OdbcReader.Item("HCD")) Then
                        StrSql &= "1"
                        WTotal = WTotal + 1
                    Else
                        StrSql &= "0"
                    End If
                    ' Example: if only NENA0 and NENC0 have a match, FLG01 and FLG04 are 1, the
                    ' other flags are 0 and TOTAL is 2.
                    StrSql &= "   ,TOTAL = " & WTotal
                    ' 削除後TOTAL is reset to 0 every time the flags are recomputed, regardless of
                    ' the new TOTAL.
                    StrSql &= "   ,削除後TOTAL = 0"
                    ' The UPDATE targets the row just read by its NENDO, TCD, HCD and DIV. Because
                    ' of the select filter, DIV here is always '2'.
                    StrSql &= " WHERE NENDO = '" & OdbcReader.Item("NENDO") & "'"
                    StrSql &= "   AND TCD   = " & OdbcReader.Item("TCD")
                    StrSql &= "   AND HCD   = " & OdbcReader.Item("HCD")
                    StrSql &= "   AND DIV   = '" & OdbcReader.Item("DIV") & "'"

                    ' One UPDATE is issued per source row, before the next Read.
                    Db.ExecuteSql5(StrSql, -1)

                End While
            End If
        Catch ex As Exception
            Throw New Exception("NS削4 " & ex.Message, ex)
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try
        Return True
    End Function
    '-------------------------------------------------------------------------------
    ' 更新後処理
    '-------------------------------------------------------------------------------
    Public Function NS前(ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gNENDO As Date, ByVal g選択 As Integer) As Boolean
        ' Sets 前処理F and 画面F to 1 on the matching 状況F rows. It returns True, or rethrows any
        ' failure with the "NS前 " prefix.
        Dim StrSql As String = ""
        Dim MyCommon As New ClsCommon
        '
        Try
            StrSql = ""
            StrSql &= " UPDATE 状況F as t1"
            StrSql &= "   SET 前処理F = 1"
            StrSql &= "      ,画面F   = 1"
            ' When g選択 is 0, only the row with HCD=gHCD is touched. When g選択 is 1, gHCD is ignored
            ' and every row whose 保険者マスタ SEL is 1 is touched. HCD values 0, 888 and 999 are always
            ' excluded, and only rows with DIV 'N' are considered.
            StrSql &= "  WHERE t1.NENDO = " & "'" & gNENDO & "'" & " AND t1.TCD = " & gTCD & " AND ((t1.HCD = " & gHCD & " AND " & g選択 & "  = 0) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND " & g選択 & "=1))  AND t1.DIV='N' AND t1.HCD<>0 AND t1.HCD<>888 AND t1.HCD<>999 "

            ' This method connects the class-level db itself. Finally disconnects it even if the
            ' connect or the update fails, so callers must not rely on db staying open afterwards.
            db.Connect("kokuho", "kokuho", "YOUR_PASSWORD", -1)
            db.ExecuteSql5(StrSql, -1)

        Catch ex As Exception
            Throw New Exception("NS前 " & ex.Message, ex)
        Finally
            db.Disconnect()
        End Try
        Return True
    End Function
    '-------------------------------------------------------------------------------
    ' 存在チェック　pKbn=1：表がある場合　2：表がない場合
    '-------------------------------------------------------------------------------
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        ' Runs "SELECT pData FROM pTable [WHERE pCond];" on the class-level db and answers only
        ' from HasRows; no row values are read.
        Dim RtnVal As Boolean = False
        Dim StrSql As String = ""
        '
        StrSql = "SELECT " & pData & " FROM " & pTable
        ' An empty pCond produces a query with no WHERE clause, which then tests whether the table
        ' has any rows at all.
        If pCond <> "" Then
            StrSql &= " WHERE " & pCond
        End If
        StrSql &= ";"
        '
        '
        Try
            Dim RtnReader As OdbcDataReader = db.ExecuteSql2(StrSql, -1)
            If RtnReader.HasRows Then
                ' pKbn=1 means "rows exist". Every other pKbn value, not just 2, returns the
                ' inverse.
                If pKbn = 1 Then
                    RtnVal = True
                Else
                    RtnVal = False
                End If
            Else
                If pKbn = 1 Then
                    RtnVal = False
                Else
                    RtnVal = True
                End If
            End If
            RtnReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return RtnVal
    End Function
    '-------------------------------------------------------------------------------
    ' 存在チェック　pKbn=1：表がある場合　2：表がない場合
    '-------------------------------------------------------------------------------
    Public Function Exist(ByVal Db As OdbcDbIf, ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        ' Same query and pKbn rule as the overload above, but it runs on the OdbcDbIf supplied by
        ' the caller. NS削4 uses this overload so the checks share its connection.
        Dim RtnVal As Boolean = False
        Dim StrSql As String = ""
        '
        StrSql = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            StrSql &= " WHERE " & pCond
        End If
        StrSql &= ";"
        '
        '
        Try
            Dim RtnReader As OdbcDataReader = Db.ExecuteSql2(StrSql, -1)
            If RtnReader.HasRows Then
                If pKbn = 1 Then
                    RtnVal = True
                Else
                    RtnVal = False
                End If
            Else
                If pKbn = 1 Then
                    RtnVal = False
                Else
                    RtnVal = True
                End If
            End If
            RtnReader.Dispose()
        Catch ex As Exception
            Throw New Exception("Exist " & ex.Message, ex)
        End Try
        Return RtnVal
    End Function
    ''' <summary>
    ''' Parses pDate, shifts it by KAZU years, months or days according to pYM, and returns the
    ''' result as a Date. For example, "20240131" with KAZU "1" and pYM "M" gives 2024/02/29,
    ''' because AddMonths clamps the day to the month's end.
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date
        'Y:年　M:月　D:日
        Dim hDate As String = pDate
        '
        Try
            ' An empty pDate is handed straight to CDate without being parsed or shifted.
            If pDate = "" Then
                Return CDate(hDate)
            End If
            '
            If Len(pDate) = 8 Then
                ' An eight-character value is treated as yyyyMMdd; "20240131" becomes
                ' "2024/01/31". Strings of any other length go to DateTime.Parse unchanged.
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            '
            Dim xDate As Date = DateTime.Parse(pDate)
            '
            If pYM = "Y" Then xDate = xDate.AddYears(CInt(KAZU))
            ' KAZU goes through CInt, so a negative value shifts backwards. A pYM other than "Y",
            ' "M" or "D" leaves the date unchanged.
            If pYM = "M" Then xDate = xDate.AddMonths(CInt(KAZU))
            If pYM = "D" Then xDate = xDate.AddDays(CInt(KAZU))
            '
            hDate = xDate.ToString
            ' The value round-trips through ToString and CDate, both of which follow the current
            ' culture's date format.
            Return CDate(hDate)
        Catch ex As Exception
            Throw New Exception("HizukeWa" & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Looks up the GENGO row whose SDATE..EDATE range contains pDate and returns two spaces, the
    ''' GENGO value, a space and the year number within that era.
    ''' </summary>
    Public Function GetWareki(ByVal pDate As String) As String
        Dim vYMD As String = ""
        Dim WGengo As String = ""
        Dim WNedo As String
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim WDb As New OdbcDbIf
        Dim StrSql As String = ""

        '---- 条件 ----
        StrSql = "Select * FROM GENGO Where SDATE <= '" & If(pDate, "").Replace("'", "''") & "' AND EDATE >= '" & If(pDate, "").Replace("'", "''") & "';"

        Try
            ' Opens a dedicated connection rather than using the class-level db, and Finally
            ' always disconnects it.
            WDb.Connect("kokuho", "kokuho", "YOUR_PASSWORD", -1)
            OdbcReader = WDb.ExecuteSql2(StrSql, -1)
            ' Only the first matching GENGO row is used if ranges overlap.
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                WGengo = OdbcReader.Item("GENGO")
                WNedo = OdbcReader.Item("SDATE")
                WNedo = WNedo.Substring(0, 4)
                ' The year is pDate's year minus the SDATE year, plus 1. For example, pDate
                ' "2021/05/01" against an SDATE starting "2019" gives 2021 − 2019 + 1 = 3. This
                ' requires the first four characters of both strings to be the year.
                WNedo = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(WNedo) + 1).ToString

                vYMD = "  " & WGengo & " " & WNedo.ToString
            End If
        Catch ex As Exception
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            WDb.Disconnect()
        End Try
        ' Returns an empty string when no era row matches or when any step fails, because the
        ' Catch discards the exception.
        Return vYMD
    End Function

    ''' <summary>
    ''' Same lookup and year arithmetic as GetWareki, but it runs on the class-level db without
    ''' connecting it. It also appends the month and rethrows failures instead of swallowing them.
    ''' </summary>
    Public Function GetWarekiYM(ByVal pDate As String) As String
        Dim vYMD As String = ""
        Dim WGengo As String = ""
        Dim WNedo As String
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim StrSql As String = ""

        '---- 条件 ----
        StrSql = "Select * FROM GENGO Where SDATE <= '" & If(pDate, "").Replace("'", "''") & "' AND EDATE >= '" & If(pDate, "").Replace("'", "''") & "';"

        Try
            ' Relies on db already being connected by the caller.
            OdbcReader = db.ExecuteSql2(StrSql, -1)
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                WGengo = OdbcReader.Item("GENGO")
                WNedo = OdbcReader.Item("SDATE")
                WNedo = WNedo.Substring(0, 4)
                WNedo = (Integer.Parse(pDate.Substring(0, 4)) - Integer.Parse(WNedo) + 1).ToString

                ' The month is taken from characters 6–7 of pDate and appended directly after the
                ' year with no separator. For example, "2021/05/01" with a 2019 era start gives "
                ' " & GENGO & " 305".
                vYMD = "  " & WGengo & " " & WNedo.ToString & pDate.Substring(5, 2)
            End If
        Catch ex As Exception
            ' Unlike GetWareki, failures surface to the caller, wrapped with the "GetWareki"
            ' prefix.
            Throw New Exception("GetWareki" & ex.Message, ex)
        Finally
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
        End Try
        Return vYMD
    End Function

End Class
