' Builds and refreshes per-insurer year records in ODBC tables for this Web Forms page, and adds a
' lock-year check and a date-shift helper. 基様国作 and 基SK国作 scan the loaded selection table FD.読込選択表
' and act only on entries whose year matches NENDO and whose flag is "1". 基様国作 zeroes or creates
' 基様式選択表 rows, and 基SK国作 marks or creates 調状県Ｆ rows as complete. 基様国更 then reads every 基盤有無表 row
' for the year and copies its flags into 基様式選択表 with a weighted total. That copy only UPDATEs, so
' it changes nothing for keys whose row 基様国作 has not created. The database operations fail by
' throwing an exception prefixed with the method name, not by returning False.
Imports System.Data.Odbc '2019/11/29

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Value bag of page parameters. Dim inside a Structure declares Public fields, and assignment
    ''' copies the whole structure, so changes made to a copy do not reach the original.
    ''' </summary>
    Public Structure Param_StructF
        Dim p年度 As String
        Dim pTCD As String
        Dim pTNAME As String
        Dim p圧縮ファイル As Boolean    'True:ZIP FALSE:ZIP以外
        Dim pﾈｯﾄﾜｰｸ報告 As Boolean      'True:ﾈｯﾄﾜｰｸ有り FALSE:ﾈｯﾄﾜｰｸ無し
        Dim p処理1 As String
        Dim p入出1 As Boolean
        Dim p入出2 As Boolean

        Dim p年度_SV As String
        Dim pTCD_SV As String

        Dim p運用 As String

        Dim pLV As String
        Dim pDWNAME As String
        Dim pDWPATH As String

        Dim p処理 As String

        Dim pYES処理 As String
        Dim pNO処理 As String

        Dim pupPATH As String
        Dim pupNAME As String

        Dim pﾈｯﾄ選択 As String

        Dim pNETWORK As String
        Dim pNETREPORT As String

        Dim pCHK As String

        Dim pUSERID As String

        Dim pOPT3 As String

    End Structure

    ''' <summary>
    ''' Pairs a folder name and path with a counter. As a value type its Integer starts at 0 and its
    ''' Strings at Nothing.
    ''' </summary>
    Private Structure tag_FD
        Dim gFold As String
        Dim gPath As String
        Dim CHKCNT As Integer
    End Structure

    Private Structure tag_FILE
        Dim PATH As String
        Dim FNAME As String
        ''' <summary>
        ''' A Structure cannot give its fields initial values, so the String fields start as
        ''' Nothing; calling this makes them empty strings before they are concatenated or compared.
        ''' </summary>
        Public Sub Initialize()
            '初期化
            PATH = ""
            FNAME = ""
        End Sub
    End Structure


    ''' <summary>
    ''' Resets the style-selection counters to zero for every CONTL entry that matches a selected
    ''' entry of the NENDO year. It returns True on completion, and any failure surfaces as a
    ''' wrapped exception rather than False.
    ''' </summary>
    Private Function 基様国作(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        '日付取得
        Dim YYYYMMDD As String = Date.Now.ToString("yyyy/MM/dd")
        Dim hms As String = Date.Now.ToString("HH:mm:ss")

        Dim Cmd As String = ""

        '戻り値""再定義-->True
        基様国作 = False


        Try
            ' Walks the second dimension of 読込選択表. Its row 0 holds a value whose first four
            ' characters are a year, row 1 holds a code, and row 2 holds the selection flag.
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1

                ' The table is filled from the front, so the first empty entry ends the scan.
                ' Entries after a gap are never read.
                If FD.読込選択表(0, i) = Nothing OrElse FD.読込選択表(0, i) = "" Then
                    Exit For
                End If

                'CHANGE START 2019/11/29
                If FD.読込選択表(0, i).Substring(0, 4) = Date.Parse(NENDO).ToString("yyyy") And FD.読込選択表(2, i) = "1" Then

                    ' Reached only when the first four characters of entry i equal the four-digit
                    ' year of NENDO parsed as a date, and its flag is "1". An entry shorter than
                    ' four characters makes Substring throw, which goes to the Catch.
                    For j As Integer = 0 To FD.CONTL.GetLength(1) - 1

                        ' This tests the outer entry i, not j, so the inner loop covers every
                        ' column of CONTL.
                        If FD.読込選択表(0, i) = Nothing OrElse FD.読込選択表(0, i) = "" Then
                            Exit For
                        End If

                        ' A CONTL column matches when its rows 1 and 2 equal the entry's rows 0
                        ' and 1 and its row 106 is "1". VB's And evaluates all three comparisons.
                        If FD.読込選択表(0, i) = FD.CONTL(1, j) And FD.読込選択表(1, i) = FD.CONTL(2, j) And FD.CONTL(106, j) = "1" Then
                            Cmd = ""
                            ' Clears every counter and the last-style text for the key NENDO, tcd,
                            ' hcd. tcd and hcd come from CONTL rows 2 and 3 through Decimal.Parse,
                            ' so non-numeric text throws FormatException.
                            Cmd = Cmd & "UPDATE 基様式選択表 SET"
                            Cmd = Cmd & " Y02      = 0"
                            Cmd = Cmd & ",Y022     = 0"
                            Cmd = Cmd & ",Y023     = 0"
                            Cmd = Cmd & ",Y024     = 0"
                            Cmd = Cmd & ",Y01      = 0"
                            Cmd = Cmd & ",Y03      = 0"
                            Cmd = Cmd & ",Y021F    = 0"
                            Cmd = Cmd & ",Y022F    = 0"
                            Cmd = Cmd & ",Y023F    = 0"
                            Cmd = Cmd & ",Y024F    = 0"
                            Cmd = Cmd & ",Y021FN   = 0"
                            Cmd = Cmd & ",Y022FN   = 0"
                            Cmd = Cmd & ",Y023FN   = 0"
                            Cmd = Cmd & ",Y024FN   = 0"
                            Cmd = Cmd & ",Y025     = 0"
                            Cmd = Cmd & ",Y025F    = 0"
                            Cmd = Cmd & ",Y025FN   = 0"
                            Cmd = Cmd & ",様式合計 = 0"
                            Cmd = Cmd & ",最終様式 = ''"
                            Cmd = Cmd & " WHERE NENDO = '" & Replace(NENDO, "'", "''") & "'"
                            Cmd = Cmd & "   AND tcd   = " & Decimal.Parse(FD.CONTL(2, j))
                            Cmd = Cmd & "   AND hcd   = " & Decimal.Parse(FD.CONTL(3, j))

                            ' The result is treated as an affected-row count. Zero or less means
                            ' no row exists for the key, so a row with the same zero values is
                            ' inserted instead. An update-then-insert keeps a single row per key
                            ' on reruns.
                            If FD.DBC.ExecuteSql5(Cmd) <= 0 Then
                                Cmd = ""
                                Cmd = Cmd & "INSERT INTO 基様式選択表("
                                Cmd = Cmd & "nendo"         '年度'
                                Cmd = Cmd & ",tcd"          '県市町村コード'
                                Cmd = Cmd & ",hcd"          '保険者コード'
                                Cmd = Cmd & ",Y02"
                                Cmd = Cmd & ",Y022"
                                Cmd = Cmd & ",Y023"
                                Cmd = Cmd & ",Y024"
                                Cmd = Cmd & ",Y01"
                                Cmd = Cmd & ",Y03"
                                Cmd = Cmd & ",Y021F"
                                Cmd = Cmd & ",Y022F"
                                Cmd = Cmd & ",Y023F"
                                Cmd = Cmd & ",Y024F"
                                Cmd = Cmd & ",Y021FN"
                                Cmd = Cmd & ",Y022FN"
                                Cmd = Cmd & ",Y023FN"
                                Cmd = Cmd & ",Y024FN"
                                Cmd = Cmd & ",Y025"
                                Cmd = Cmd & ",Y025F"
                                Cmd = Cmd & ",Y025FN"
                                Cmd = Cmd & ",様式合計"
                                Cmd = Cmd & ",最終様式"
                                Cmd = Cmd & ") Values ("
                                Cmd = Cmd & "'" & Replace(NENDO, "'", "''") & "'"
                                Cmd = Cmd & "," & Decimal.Parse(FD.CONTL(2, j))
                                Cmd = Cmd & "," & Decimal.Parse(FD.CONTL(3, j))
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",0"
                                Cmd = Cmd & ",'')"
                                ' The INSERT's count is not checked. A failure to insert only
                                ' shows up as a thrown exception.
                                FD.DBC.ExecuteSql5(Cmd)
                            End If


                            '----------------------------------------------------------------------------------------------------
                        End If
                    Next j
                End If

            Next i

            '戻り値""再定義-->True
            基様国作 = True

            ' Leaves the Try for the label that exits. The Finally block runs on the way out and
            ' is empty.
            GoTo err_

        Catch ex As Exception
            ' Keeps the original exception as InnerException and prefixes the method name so the
            ' caller can tell which step failed.
            Throw New Exception("基様国作 " & ex.Message, ex)

        Finally


        End Try
err_:
        Exit Function


    End Function
    ''' <summary>
    ''' Copies each 基盤有無表 row of NENDO into the 基様式選択表 row with the same NENDO, TCD and HCD, and
    ''' recomputes 様式合計 and 最終様式.
    ''' </summary>
    Private Function 基様国更(ByVal FD As FPDCLASSck, ByVal NENDO As String) As Boolean
        Dim Cmd As String = ""
        Dim OraReader As OdbcDataReader = Nothing

        ' Weighted copies of flag columns, used only in the 様式合計 sum. The raw column values are
        ' what get stored.
        Dim Y021F As Integer
        Dim Y022F As Integer
        Dim Y023F As Integer
        Dim Y024F As Integer
        Dim Y021FN As Integer
        Dim Y022FN As Integer
        Dim Y023FN As Integer
        Dim Y024FN As Integer
        Dim Y025F As Integer
        Dim Y025FN As Integer

        ' Flag columns added to the total without weighting. The assignment from the reader throws
        ' InvalidCastException if a column is NULL.
        Dim FLG15 As Integer
        Dim FLG16 As Integer
        Dim FLG17 As Integer
        Dim FLG42 As Integer
        Dim FLG18 As Integer
        Dim FLG19 As Integer
        Dim FLG20 As Integer

        '日付取得
        Dim YYYYMMDD As String = Date.Now.ToString("yyyy/MM/dd")
        Dim hms As String = Date.Now.ToString("HH:mm:ss")

        '戻り値""再定義-->True
        基様国更 = False


        Try
            Cmd = ""

            Cmd = Cmd & "SELECT * FROM 基盤有無表"

            Cmd = Cmd & " WHERE NENDO = '" & Replace(NENDO, "'", "''") & "'"

            OraReader = FD.DBC.ExecuteSql2(Cmd)

            If OraReader.HasRows = True Then
                Do While OraReader.Read = True

                    ' A flag equal to 1 adds its weight: 4 for FLG01, 05, 09, 34, 21, 25, 29 and
                    ' 35, 2 for FLG13 and 1 for FLG33. Any other value adds 0.
                    If OraReader("FLG01") = 1 Then Y021F = 4 Else Y021F = 0
                    If OraReader("FLG05") = 1 Then Y022F = 4 Else Y022F = 0
                    If OraReader("FLG09") = 1 Then Y023F = 4 Else Y023F = 0
                    If OraReader("FLG34") = 1 Then Y024F = 4 Else Y024F = 0
                    If OraReader("FLG13") = 1 Then Y025F = 2 Else Y025F = 0
                    If OraReader("FLG21") = 1 Then Y021FN = 4 Else Y021FN = 0
                    If OraReader("FLG25") = 1 Then Y022FN = 4 Else Y022FN = 0
                    If OraReader("FLG29") = 1 Then Y023FN = 4 Else Y023FN = 0
                    If OraReader("FLG35") = 1 Then Y024FN = 4 Else Y024FN = 0
                    If OraReader("FLG33") = 1 Then Y025FN = 1 Else Y025FN = 0
                    FLG15 = OraReader("FLG15")
                    FLG16 = OraReader("FLG16")
                    FLG17 = OraReader("FLG17")
                    FLG42 = OraReader("FLG42")
                    FLG18 = OraReader("FLG18")
                    FLG19 = OraReader("FLG19")
                    FLG20 = OraReader("FLG20")


                    Cmd = ""
                    Cmd = Cmd & "UPDATE 基様式選択表 SET "
                    Cmd = Cmd & " Y021F  = " & OraReader("FLG01")
                    Cmd = Cmd & ",Y022F  = " & OraReader("FLG05")
                    Cmd = Cmd & ",Y023F  = " & OraReader("FLG09")
                    Cmd = Cmd & ",Y024F  = " & OraReader("FLG34")
                    Cmd = Cmd & ",Y025F  = " & OraReader("FLG13")
                    Cmd = Cmd & ",Y021FN  = " & OraReader("FLG21")
                    Cmd = Cmd & ",Y022FN  = " & OraReader("FLG25")
                    Cmd = Cmd & ",Y023FN  = " & OraReader("FLG29")
                    Cmd = Cmd & ",Y024FN  = " & OraReader("FLG35")
                    Cmd = Cmd & ",Y025FN  = " & OraReader("FLG33")
                    Cmd = Cmd & ",Y02  = " & OraReader("FLG15")
                    Cmd = Cmd & ",Y022 = " & OraReader("FLG16")
                    Cmd = Cmd & ",Y023 = " & OraReader("FLG17")
                    Cmd = Cmd & ",Y024 = " & OraReader("FLG42")
                    Cmd = Cmd & ",Y025 = " & OraReader("FLG18")
                    Cmd = Cmd & ",Y01  = " & OraReader("FLG19")
                    Cmd = Cmd & ",Y03  = " & OraReader("FLG20")
                    ' Example: FLG01=1, FLG13=1, FLG19=1 and every other flag 0 gives 4 + 2 + 1 =
                    ' 7. Unweighted flags are added as stored, so a stored 2 adds 2.
                    Cmd = Cmd & ",様式合計 = " & Y021F + Y022F + Y023F + Y024F + Y025F + Y021FN + Y022FN + Y023FN + Y024FN + Y025FN + FLG15 + FLG16 + FLG17 + FLG42 + FLG18 + FLG19 + FLG20
                    ' FLG20 takes priority: 'Y03' if FLG20 is 1, otherwise 'Y01' if FLG19 is 1,
                    ' otherwise an empty string.
                    Cmd = Cmd & ",最終様式 = " & If(FLG20 = 1, "'Y03'", If(FLG19 = 1, "'Y01'", "''"))
                    ' The key comes from the source row itself, so only rows that already exist in
                    ' 基様式選択表 are changed. A missing row is not inserted here.
                    Cmd = Cmd & " WHERE NENDO = '" & OraReader("NENDO") & "'"
                    Cmd = Cmd & "   AND TCD   =  " & OraReader("TCD")
                    Cmd = Cmd & "   AND HCD   =  " & OraReader("HCD")

                    ' Runs while the reader is still open on the same FD.DBC object. The affected
                    ' count is ignored.
                    FD.DBC.ExecuteSql5(Cmd)


                Loop

            End If

            '戻り値""再定義-->True
            基様国更 = True

            GoTo err_

        Catch ex As Exception
            Throw New Exception("基様国更 " & ex.Message, ex)

        Finally
            ' The reader is released on both the success path and the error path.
            If OraReader IsNot Nothing Then
                OraReader.Dispose()
            End If

        End Try
err_:
        Exit Function


    End Function
    ''' <summary>
    ''' For each selected entry of the NENDO year, marks the prefecture-level 調状県Ｆ row (HCD 0, DIV
    ''' 'K') as fully processed. 処理件数 returns how many rows were updated or inserted.
    ''' </summary>
    Private Function 基SK国作(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByRef 処理件数 As Integer) As Boolean
        Dim Cmd As String = ""

        Dim YYYYMMDD As String = ""
        Dim hms As String = ""

        '戻り値""再定義-->True
        基SK国作 = False

        '日付取得
        YYYYMMDD = Date.Now.ToString("yyyy/MM/dd")
        ' Taken once, so every row written in one call carries the same date and time strings.
        hms = Date.Now.ToString("HH:mm:ss")

        処理件数 = 0

        Try
            ' Uses the same scan, stop-at-empty rule and year/flag filter as 基様国作.
            For i As Integer = 0 To FD.読込選択表.GetLength(1) - 1

                If FD.読込選択表(0, i) = Nothing OrElse FD.読込選択表(0, i) = "" Then
                    Exit For
                End If

                'CHANGE START 2019/11/29
                If FD.読込選択表(0, i).Substring(0, 4) = Date.Parse(NENDO).ToString("yyyy") And FD.読込選択表(2, i) = "1" Then

                    ' Sets all six status flags to 1 and stamps the check and print date and time.
                    ' TCD is entry row 1 through Decimal.Parse.
                    Cmd = ""
                    Cmd = Cmd & "UPDATE 調状県Ｆ SET "
                    Cmd = Cmd & " 保険者Ｆ = 1"
                    Cmd = Cmd & ",ﾁｪｯｸＦ   = 1"
                    Cmd = Cmd & ",集計Ｆ   = 1"
                    Cmd = Cmd & ",印刷Ｆ   = 1"
                    Cmd = Cmd & ",ﾌﾛｯﾋﾟｨＦ = 1"
                    Cmd = Cmd & ",完了Ｆ   = 1"
                    Cmd = Cmd & ",ﾁｪｯｸ日付  = '" & YYYYMMDD & "'"
                    Cmd = Cmd & ",ﾁｪｯｸ時間  = '" & hms & "'"
                    Cmd = Cmd & ",印刷日付  = '" & YYYYMMDD & "'"
                    Cmd = Cmd & ",印刷時間  = '" & hms & "'"
                    Cmd = Cmd & " WHERE NENDO = '" & Replace(NENDO, "'", "''") & "'"
                    Cmd = Cmd & "   AND TCD   =  " & Decimal.Parse(FD.読込選択表(1, i))
                    Cmd = Cmd & "   AND HCD   =  0"
                    Cmd = Cmd & "   AND DIV   =  'K'"

                    '*** 1件更新1件追加に変更　2018.03.02
                    If FD.DBC.ExecuteSql5(Cmd) > 0 Then
                        処理件数 += 1
                    Else
                        ' No row existed for the key, so one is inserted with the same values. The
                        ' count rises only if the insert reports at least one row.
                        Cmd = ""
                        Cmd = Cmd & "INSERT INTO 調状県Ｆ ("
                        Cmd = Cmd & " NENDO"
                        Cmd = Cmd & ",TCD"
                        Cmd = Cmd & ",HCD"
                        Cmd = Cmd & ",DIV"
                        Cmd = Cmd & ",保険者Ｆ"
                        Cmd = Cmd & ",ﾁｪｯｸＦ"
                        Cmd = Cmd & ",集計Ｆ"
                        Cmd = Cmd & ",印刷Ｆ"
                        Cmd = Cmd & ",ﾌﾛｯﾋﾟｨＦ"
                        Cmd = Cmd & ",完了Ｆ"
                        Cmd = Cmd & ",ﾁｪｯｸ日付"
                        Cmd = Cmd & ",ﾁｪｯｸ時間"
                        Cmd = Cmd & ",印刷日付"
                        Cmd = Cmd & ",印刷時間"
                        Cmd = Cmd & ") Values ("
                        Cmd = Cmd & " '" & Replace(NENDO, "'", "''") & "'"
                        Cmd = Cmd & "," & Decimal.Parse(FD.読込選択表(1, i))
                        Cmd = Cmd & ",0"
                        Cmd = Cmd & ",'K'"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",1"
                        Cmd = Cmd & ",'" & YYYYMMDD & "'"
                        Cmd = Cmd & ",'" & hms & "'"
                        Cmd = Cmd & ",'" & YYYYMMDD & "'"
                        Cmd = Cmd & ",'" & hms & "'"
                        Cmd = Cmd & ")"
                        If FD.DBC.ExecuteSql5(Cmd) > 0 Then
                            処理件数 += 1
                        End If
                    End If
                    '***

                End If

            Next i

            '戻り値""再定義-->True
            基SK国作 = True
            ' Leaves the Try for the exit label once every entry has been handled.
            GoTo err_

        Catch ex As Exception
            Throw New Exception("基SK国作 " & ex.Message, ex)

        Finally

        End Try
err_:
        Exit Function

    End Function


    ''' <summary>
    ''' Returns 1 when the lock year recorded for the user's insurer is on or after gﾈﾝﾄﾞ. It
    ''' returns 0 when there is no row, when the value is null, or when it is not a date, and 1
    ''' when the lookup fails.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        ' Opens its own connection instead of using an FD object. The connection is disposed and
        ' disconnected in Finally.
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim OraReader As OdbcDataReader = Nothing
        Dim Cmd As String = ""
        Dim YM As String = ""

        SysLock_Get = 0

        Try

            db.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            Cmd = ""
            Cmd &= " select"
            Cmd &= " CHKIB_YM"
            Cmd &= " from KLSYSLOCK"
            Cmd &= " where CHKIB = 1"
            ' Val reads only the leading number and returns 0 for text without one. For example,
            ' "12abc" gives 12 and "" gives 0.
            Cmd &= "   and TCD = " & Val(TCD_SV.Value)
            ' The HCD comes from the user's KLUSER row. If there is no such row, nothing matches
            ' and the result is 0. If there are several rows, the subquery errors and the Catch
            ' returns 1.
            Cmd &= "   and HCD = (select HCD from KLUSER where ID = '" & Replace(userid.Value, "'", "''") & "')"
            Cmd &= ";"

            OraReader = db.ExecuteSql2(Cmd, -1)

            If OraReader.HasRows = True Then

                ' Only the first matching row is considered.
                OraReader.Read()
                If IsDBNull(OraReader("CHKIB_YM")) = False Then
                    ' Appending "/01/01" turns a four-digit year into the first day of that year.
                    ' A value that already has a month part yields text IsDate rejects, which
                    ' gives 0.
                    YM = OraReader("CHKIB_YM") & "/01/01"
                Else
                    YM = ""
                End If

                If IsDate(YM) = False Then
                    SysLock_Get = 0
                Else
                    '年度より大きい場合、排他OFF
                    If Date.Parse(YM) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If

            Else
                SysLock_Get = 0
            End If

            GoTo err_
        Catch ex As Exception
            SysLock_Get = 1

        Finally

            If OraReader IsNot Nothing Then
                OraReader.Dispose()
            End If

            db.Dispose()
            db.Disconnect()

        End Try
err_:
    End Function

    ''' <summary>
    ''' Shifts a date by KAZU years ("Y"), months ("M") or days ("D"). The result is returned in the
    ''' same layout as the input.
    ''' </summary>
    Public Function HIdukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As String
        Dim Wdate As String

        ' Keeps the untouched input so that both the empty-input return and the output format
        ' follow the caller's original text.
        Wdate = pDate

        Try

            If pDate = "" Then
                HIdukeWA = Wdate
                Exit Function
            End If

            ' Eight characters are read as yyyyMMdd, and slashes are inserted so Date.Parse can
            ' read them. Any other length goes straight to Date.Parse.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim dtWork As DateTime = Date.Parse(pDate)

            If pYM = "Y" Then
                ' KAZU is a String converted implicitly to Integer. Non-numeric text throws, and
                ' the Catch wraps it.
                dtWork = dtWork.AddYears(KAZU)
            End If

            If pYM = "M" Then
                ' AddMonths clamps to the last day of the target month, so a day 31 moved into a
                ' 30-day month lands on day 30.
                dtWork = dtWork.AddMonths(KAZU)
            End If

            If pYM = "D" Then
                dtWork = dtWork.AddDays(CInt(KAZU))
            End If

            ' The result keeps the input's date format (yyyyMMdd or yyyy/MM/dd), without a time
            ' part. Any other pYM still passes through this reformatting.
            If Len(Wdate) = 8 Then
                Wdate = dtWork.ToString("yyyyMMdd")
            Else
                Wdate = dtWork.ToString("yyyy/MM/dd")
            End If

            HIdukeWA = Wdate

        Catch ex As Exception
            ' Wraps parse and conversion failures with the "HizukeWa" prefix, so no partial value
            ' is returned.
            Throw New Exception("HizukeWa " & ex.Message, ex)

        Finally

        End Try

    End Function


End Class
