Imports System.Data.OleDb



Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 様式24HF02出力 '2019/07/26
    ''' </summary>
    ''' <param name="pPATH">対象パス</param>
    ''' <param name="pﾈﾝﾄﾞ">年度</param>
    ''' <param name="pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">都道府県番号</param>
    ''' <param name="pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ">保険者番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function 基FD024F203(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sSql As String = ""
        Dim wCSV As String = ""
        Dim wNENGETU As Date
        Dim SW_OPEN As Boolean = False
        Dim wHCD As String

        '様式24HF02

        sSql = "select "
        ' The query reads only the six I-suffixed count columns, the same columns that 基FD024F2入3
        ' writes, together with the three key columns that pick out one year, prefecture and
        ' insurer.
        sSql = sSql & " tb1.年度 As tb1_年度"
        sSql = sSql & ",tb1.都道府県番号 As tb1_都道府県番号"
        sSql = sSql & ",tb1.保険者番号 As tb1_保険者番号"
        sSql = sSql & ",tb1.H056I As tb1_H056I"
        sSql = sSql & ",tb1.H066I As tb1_H066I"
        sSql = sSql & ",tb1.H057I As tb1_H057I"
        sSql = sSql & ",tb1.H058I As tb1_H058I"
        sSql = sSql & ",tb1.H059I As tb1_H059I"
        sSql = sSql & ",tb1.H060I As tb1_H060I"
        sSql = sSql & " from 様式24HF02 As tb1 "
        ' The year is quoted as text, but the prefecture and insurer numbers are spliced in
        ' unquoted, so both parameters must hold plain numeric text or the SQL will not parse.
        sSql = sSql & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' The WHERE clause fixes all three key columns, so this sort only orders rows that share a
        ' key when more than one row exists for it.
        sSql = sSql & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F203 = False

        'StreamWriter の新しいインスタンスを生成する
        Dim cSjs As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)    'Shift JIS
        ' The second argument True opens the file in append mode, so lines from earlier calls that
        ' use the same path stay in front of the lines written here.
        Dim fIn As New System.IO.StreamWriter(pPATH, True, cSjs)
        SW_OPEN = True

        Try

            ' OUTCNT is a class-level counter that is reset on each call and read in the Finally
            ' block, which uses it to decide between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(sSql)
            ' When the reader has no rows, the loop is skipped and OUTCNT stays 0, so the Finally
            ' block deletes the file.
            If RS.HasRows Then
                Do Until Not RS.Read


                    wNENGETU = CDate(RS("tb1_年度"))        'NENGETU
                    Dim wNEN As String = RS("tb1_年度")             'NENDO
                    Dim wTCD As String = RS("tb1_都道府県番号")           'TCD
                    ' This looks up OLDHCD in 保険者マスタ for the row's insurer number; a result of "0"
                    ' counts as no value, and the row's own insurer number is then used in its
                    ' place.
                    wHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' Val drops leading zeros and any non-numeric tail, and "000" pads the result
                    ' to at least three digits; for example, "12" becomes "012", while 1234 keeps
                    ' all four digits.
                    Dim w6HCD As String = Val(CStr(If(wHCD = "", RS("tb1_保険者番号"), wHCD))).ToString("000")

                    'CSV項目設定
                    wCSV = ""
                    ' The quoted key is "4F206" followed by a two-digit year, a two-digit
                    ' prefecture and the insurer code; year 2019, prefecture 1 and insurer 12 give
                    ' "4F2061901012".
                    wCSV = wCSV & """4F206" & wNENGETU.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w6HCD & """"

                    ' The data category field is always written as 0.
                    wCSV = wCSV & "," & 0                                       'データ区分

                    ' The six count columns are appended as they come from the reader, with no
                    ' formatting, in the order H056I, H066I, H057I, H058I, H059I, H060I, which
                    ' matches the SELECT list.
                    wCSV = wCSV & "," & RS("tb1_H056I")                        '0.98以上かつ1未満
                    wCSV = wCSV & "," & RS("tb1_H066I")                        'うち、うち0.98以上かつ1未満
                    wCSV = wCSV & "," & RS("tb1_H057I")                        '2以上かつ4未満
                    wCSV = wCSV & "," & RS("tb1_H058I")                        '4以上かつ6未満
                    wCSV = wCSV & "," & RS("tb1_H059I")                        '6以上かつ8未満
                    wCSV = wCSV & "," & RS("tb1_H060I")                        '8以上

                    'END
                    fIn.WriteLine(CNM_CUT(wCSV))
                    ' Only lines that were actually written are counted, so OUTCNT equals the
                    ' number of rows read.
                    OUTCNT = OUTCNT + 1


                Loop
            End If

            ' The writer is closed on success and SW_OPEN is cleared, so the Finally block does
            ' not close it a second time.
            fIn.Close()
            SW_OPEN = False

        Catch ex As Exception
            ' The exception is rethrown with the method name as a prefix, and the original is kept
            ' as the inner exception, so the caller never sees False from this method; the result
            ' is True or an exception.
            Throw New Exception("基FD024F203 " & ex.Message, ex)
        Finally
            '出力件数がゼロならファイル削除
            If SW_OPEN Then
                fIn.Close()
            End If
            ' When no line was written, the file at pPATH is deleted, including any lines that
            ' earlier calls appended to it; otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed in Finally, so it is released even when the read loop throws.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try


        基FD024F203 = True
    End Function

    ''' <summary>
    ''' For each 4F2 input record of type 1 that passes the CONTL SEL check, this sets H001 in
    ''' 様式24HF02 from field 1 of that record.
    ''' </summary>
    Public Function 基FD024F2入1() As Boolean
        Dim SR As String
        Dim wWHERE As String
        Dim wSR As String
        Dim wCNT As Integer

        基FD024F2入1 = False
        Try

            ' When there is no input work array, the method returns False and changes nothing.
            If 入力WK Is Nothing Then
                基FD024F2入1 = False
                Exit Function
            End If


            wSR = ""
            ' 入力WK is indexed as (field, record), so this loop walks the records along the second
            ' dimension.
            For II = 0 To 入力WK.GetLength(1) - 1

                ' The first record whose field 0 is Nothing or empty ends the scan, and records
                ' after it are never processed.
                If 入力WK(0, II) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, II) = "" Then
                    Exit For
                End If

                Dim wYEAR As String
                Dim wWAREKI As String
                Dim wYYMMDD As String
                wYYMMDD = 入力WK(21, II)
                ' Field 21 holds the year as YYYYMMDD, which is rewritten to match the text stored
                ' in 年度; for example, "20190401" becomes "2019/04/01".
                wWAREKI = wYYMMDD.Substring(0, 4) & "/" & wYYMMDD.Substring(4, 2) & "/" & wYYMMDD.Substring(6, 2)

                ' A record is used only if its form id is "4F2", its record type is 1, and the
                ' CONTL lookup with the raw year, prefecture and insurer fields returns 1.
                If 入力WK(25, II) = "4F2" And 入力WK(24, II) = 1 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, II) & " AND TCD = " & 入力WK(22, II) & " AND HCD = " & 入力WK(23, II), 0) = 1 Then

                    Dim wK As String

                    wK = ""

                    SR = ""
                    SR = SR & "UPDATE 様式24HF02"
                    SR = SR & "   SET "
                    ' This repeats the outer test, so the SET clause is always built here; wK puts
                    ' commas between assignments.
                    If 入力WK(24, II) = 1 Then
                        SR = SR & wK & "H001 = " & Val(入力WK(1, II))
                        wK = ","
                    End If
                    SR = SR & " WHERE "
                    SR = SR & "年度 = '" & wWAREKI & "'"
                    SR = SR & " AND 都道府県番号 = " & Val(入力WK(22, II))
                    SR = SR & " AND 保険者番号 = " & Val(入力WK(23, II))

                    If 入力WK(24, II) = 1 Then
                        ' The number of updated rows is stored but never checked, so a record
                        ' whose key row does not exist is passed over without notice.
                        wCNT = DBC.ExecuteSql5(SR)

                    End If

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD024F2入1 " & ex.Message, ex)
        End Try

        基FD024F2入1 = True
    End Function

    ''' <summary>
    ''' gNO1 picks the record type to apply, and gINDX picks the two-digit column suffix; for
    ''' example, gINDX 3 updates H01003, H05603, H06603 and so on.
    ''' </summary>
    Public Function 基FD024F2入2(ByVal gINDX As Integer, ByVal gNO1 As Integer) As Boolean
        Dim SR As String
        Dim wWHERE As String
        Dim wSR As String
        Dim wCNT As Integer

        基FD024F2入2 = False
        Try

            If 入力WK Is Nothing Then
                基FD024F2入2 = False
                Exit Function
            End If


            wSR = ""
            ' The record scan, the stop rule and the date rewriting are the same as in 基FD024F2入1.
            For II = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, II) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, II) = "" Then
                    Exit For
                End If

                Dim wYEAR As String
                Dim wWAREKI As String
                Dim wYYMMDD As String
                wYYMMDD = 入力WK(21, II)
                wWAREKI = wYYMMDD.Substring(0, 4) & "/" & wYYMMDD.Substring(4, 2) & "/" & wYYMMDD.Substring(6, 2)

                ' Records are selected by the given type gNO1 rather than by a fixed type.
                If 入力WK(25, II) = "4F2" And 入力WK(24, II) = gNO1 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, II) & " AND TCD = " & 入力WK(22, II) & " AND HCD = " & 入力WK(23, II), 0) = 1 Then

                    Dim wK As String

                    wK = ""

                    SR = ""
                    SR = SR & "UPDATE 様式24HF02"
                    SR = SR & "   SET "
                    If 入力WK(24, II) = gNO1 Then
                        ' Field 1 is written as quoted text with each single quote doubled, so
                        ' names that contain apostrophes still form valid SQL.
                        SR = SR & wK & "H010" & Val(gINDX).ToString("00") & " = '" & Replace(CStr(入力WK(1, II)), "'", "''") & "'"
                        wK = ","
                    End If

                    If 入力WK(24, II) = gNO1 Then
                        ' Fields 2 to 7 map in order to H056, H066, H057, H058, H059 and H060,
                        ' each with the gINDX suffix; Val turns non-numeric text into 0.
                        SR = SR & wK & "H056" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = gNO1 Then
                        SR = SR & wK & "H066" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = gNO1 Then
                        SR = SR & wK & "H057" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = gNO1 Then
                        SR = SR & wK & "H058" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = gNO1 Then
                        SR = SR & wK & "H059" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = gNO1 Then
                        SR = SR & wK & "H060" & Val(gINDX).ToString("00") & " = " & Val(入力WK(7, II))
                        wK = ","
                    End If

                    SR = SR & " WHERE "
                    SR = SR & "年度 = '" & wWAREKI & "'"
                    SR = SR & " AND 都道府県番号 = " & Val(入力WK(22, II))
                    SR = SR & " AND 保険者番号 = " & Val(入力WK(23, II))

                    If 入力WK(24, II) = gNO1 Then
                        ' Each matching record runs its own UPDATE, so when several records share
                        ' a key, the last one wins.
                        wCNT = DBC.ExecuteSql5(SR)
                    End If

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD024F2入2 " & ex.Message, ex)
        End Try

        基FD024F2入2 = True
    End Function

    ''' <summary>
    ''' For 4F2 records of type 6, this writes the I-suffixed totals that 基FD024F203 exports and
    ''' also sets 省令8条.
    ''' </summary>
    Public Function 基FD024F2入3() As Boolean
        Dim SR As String
        Dim wWHERE As String
        Dim wSR As String
        Dim wCNT As Integer

        基FD024F2入3 = False
        Try

            If 入力WK Is Nothing Then
                基FD024F2入3 = False
                Exit Function
            End If


            wSR = ""
            For II = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, II) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, II) = "" Then
                    Exit For
                End If

                Dim wYEAR As String
                Dim wWAREKI As String
                Dim wYYMMDD As String
                wYYMMDD = 入力WK(21, II)
                wWAREKI = wYYMMDD.Substring(0, 4) & "/" & wYYMMDD.Substring(4, 2) & "/" & wYYMMDD.Substring(6, 2)
                Dim wTCD As String = 入力WK(22, II)
                Dim wHCD As String = 入力WK(23, II)

                ' Apart from the fixed type 6, the selection is the same as in 基FD024F2入1.
                If 入力WK(25, II) = "4F2" And 入力WK(24, II) = 6 And
                    ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, II) & " AND TCD = " & 入力WK(22, II) & " AND HCD = " & 入力WK(23, II), 0) = 1 Then


                    Dim wK As String

                    wK = ""

                    SR = ""
                    SR = SR & "UPDATE 様式24HF02"
                    SR = SR & "   SET "
                    If 入力WK(24, II) = 6 Then
                        ' Fields 2 to 7 fill H056I, H066I, H057I, H058I, H059I and H060I, the same
                        ' order in which the export writes them.
                        SR = SR & wK & "H056I = " & Val(入力WK(2, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = 6 Then
                        SR = SR & wK & "H066I = " & Val(入力WK(3, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = 6 Then
                        SR = SR & wK & "H057I = " & Val(入力WK(4, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = 6 Then
                        SR = SR & wK & "H058I = " & Val(入力WK(5, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = 6 Then
                        SR = SR & wK & "H059I = " & Val(入力WK(6, II))
                        wK = ","
                    End If
                    If 入力WK(24, II) = 6 Then
                        SR = SR & wK & "H060I = " & Val(入力WK(7, II))
                        wK = ","
                    End If
                    ' 省令8条 is filled from the CONTL 算定省令 value for the same year, prefecture and
                    ' insurer, and is quoted without escaping.
                    SR = SR & wK & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & wYYMMDD & " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0) & "'"
                    wK = ","

                    SR = SR & " WHERE "
                    SR = SR & "年度 = '" & wWAREKI & "'"
                    SR = SR & " AND 都道府県番号 = " & Val(入力WK(22, II))
                    SR = SR & " AND 保険者番号 = " & Val(入力WK(23, II))

                    If 入力WK(24, II) = 6 Then
                        wCNT = DBC.ExecuteSql5(SR)
                    End If

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD024F2入3 " & ex.Message, ex)
        End Try

        基FD024F2入3 = True
    End Function

    Public Function 基FD024F2削() As Boolean

        Dim SWITCH_OPEN As Boolean = False
        Dim wPATH As String
        Dim w保険者 As String = ""
        Dim WHERE1 As String
        Dim wYMD As String
        Dim SR As String
        Dim wCNT As Integer

        基FD024F2削 = False

        Try
            SR = ""
            '年度内同一データは削除
            For I = 0 To CONTL.GetLength(1) - 1
                ' CONTL is scanned record by record along its second dimension until the first
                ' record whose field 0 is empty.
                If CONTL(0, I) = "" Then
                    Exit For
                End If
                ' Rows are deleted only for records whose status flag (field 106) is 1 and whose
                ' in-year duplicate flag (field 41) is 0.
                If CONTL(106, I) = 1 And CONTL(41, I) = 0 Then   'STATUS更新=有 AND 年内重複=0
                    wYMD = CONTL(1, I)
                    Dim wWA As String
                    ' The YYYYMMDD text is parsed to a date and turned back into a string by
                    ' implicit conversion, so the 年度 text that the DELETE matches follows the
                    ' current culture's date format.
                    wWA = DateTime.Parse(wYMD.Substring(0, 4) & "/" & wYMD.Substring(4, 2) & "/" & wYMD.Substring(6, 2))
                    SR = ""
                    SR = SR & "DELETE FROM 様式24HF02"
                    SR = SR & " WHERE "
                    SR = SR & "年度 = '" & wWA & "'"
                    SR = SR & " AND 都道府県番号 = " & CONTL(2, I)
                    SR = SR & " AND 保険者番号 = " & CONTL(3, I)
                    ' Every 様式24HF02 row for that year, prefecture and insurer is removed, and the
                    ' deleted count is not checked.
                    wCNT = DBC.ExecuteSql5(SR)
                End If
            Next


            基FD024F2削 = True
        Catch ex As Exception
            Throw New Exception("基FD024F2削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' For CONTL records in the given prefecture, this inserts blank 様式24HF02 rows for the given
    ''' year, which the later UPDATE methods can then fill.
    ''' </summary>
    Public Function 基FD024F2前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim SWITCH_OPEN As Boolean = False
        Dim wPATH As String
        Dim w保険者 As String = ""
        Dim WHERE1 As String
        Dim wYMD As String
        Dim SR As String
        Dim wCNT As Integer

        基FD024F2前 = False

        Try
            SR = ""
            For I = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then
                    Exit For
                End If

                ' Field 2 is compared with the prefecture padded to two digits (for example, "1"
                ' becomes "01"); And does not short-circuit, so Exist is called for every record
                ' before the status flag and duplicate flag are tested.
                If CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And       '県番号
                                        Exist(2, Decimal.Parse(CONTL(3, I)), "様式24HF02", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, I)) = True And
                                        CONTL(106, I) = 1 And       'ＳＴＡＴＵＳ有
                                        CONTL(41, I) = 1 Then       '年度内重複

                    SR = ""
                    SR = SR & "Insert Into 様式24HF02"
                    SR = SR & "  ("
                    SR = SR & "年度"
                    SR = SR & ",都道府県番号"
                    SR = SR & ",保険者番号"
                    SR = SR & ",H01001"
                    SR = SR & ",H01002"
                    SR = SR & ",H01003"
                    SR = SR & ",H01004"
                    SR = SR & ",省令8条"
                    SR = SR & ") Values  ("
                    ' A blank year is inserted as SQL null; otherwise gﾈﾝﾄﾞ is inserted as quoted
                    ' text, without escaping.
                    SR = SR & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")   '年度
                    SR = SR & "," & CONTL(2, I)                                                             '都道府県番号
                    SR = SR & "," & CONTL(3, I)                                                             '保険者番号
                    ' H01001 to H01004 and 省令8条 start as empty strings, and the UPDATE methods
                    ' overwrite them later.
                    SR = SR & ",''"
                    SR = SR & ",''"
                    SR = SR & ",''"
                    SR = SR & ",''"
                    SR = SR & ",''"
                    SR = SR & ")"
                    ' Each qualifying CONTL record inserts one row, with no check here that the
                    ' key already exists in this table.
                    wCNT = DBC.ExecuteSql5(SR)
                End If
            Next


            基FD024F2前 = True
        Catch ex As Exception
            Throw New Exception("基FD024F2前 " & ex.Message, ex)
        End Try
    End Function

End Class
