' Exports insured-contribution amounts from the database to Shift-JIS CSV files and reads such CSV
' files back into class-level arrays. Both export methods query one year and prefecture through
' DBC.ExecuteSql2 and append one line per row to the file at pPATH. They reset OUTCNT, add it to
' CHKCNT, and delete the file when nothing was written and it is empty. Both import methods parse
' a comma-delimited file and append each line as a new record in a two-dimensional string array,
' with fields in the first dimension and records in the second. Repeated calls keep adding records
' after the ones already loaded.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class FPDCLASSck

#Region "産FD繰国"
    ''' <summary>
    ''' Writes one CSV line per insurer row (insurer number other than 0) for the given year and
    ''' prefecture, and returns True unless an exception is thrown.
    ''' </summary>
    Public Function 産FD繰国(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim objCmd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim str As String = ""
        ' The writer opens in append mode with code page 932 before the Try, so a failure to open
        ' the file is not wrapped by the Catch below.
        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        Dim objWriter As StreamWriter = sw
        Dim flg_streamOpen As Boolean = False
        ' Selects year, prefecture, insurer and the 23 amount columns S023 to S045, aliased with a
        ' tb1_ prefix so the reader can fetch them by those names.
        SQL = "SELECT "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.S023 As tb1_S023"
        SQL += ",tb1.S024 As tb1_S024"
        SQL += ",tb1.S025 As tb1_S025"
        SQL += ",tb1.S026 As tb1_S026"
        SQL += ",tb1.S027 As tb1_S027"
        SQL += ",tb1.S028 As tb1_S028"
        SQL += ",tb1.S029 As tb1_S029"
        SQL += ",tb1.S030 As tb1_S030"
        SQL += ",tb1.S031 As tb1_S031"
        SQL += ",tb1.S032 As tb1_S032"
        SQL += ",tb1.S033 As tb1_S033"
        SQL += ",tb1.S034 As tb1_S034"
        SQL += ",tb1.S035 As tb1_S035"
        SQL += ",tb1.S036 As tb1_S036"
        SQL += ",tb1.S037 As tb1_S037"
        SQL += ",tb1.S038 As tb1_S038"
        SQL += ",tb1.S039 As tb1_S039"
        SQL += ",tb1.S040 As tb1_S040"
        SQL += ",tb1.S041 As tb1_S041"
        SQL += ",tb1.S042 As tb1_S042"
        SQL += ",tb1.S043 As tb1_S043"
        SQL += ",tb1.S044 As tb1_S044"
        SQL += ",tb1.S045 As tb1_S045"

        SQL += " FROM 繰入金額表S   As tb1 "
        ' The year is quoted with any single quote doubled, while the prefecture goes in as a
        ' number through Val, so "13" gives 13 and non-numeric text gives 0.
        SQL += "  WHERE tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号<>0"
        SQL += " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        rtn = False

        Try

            ' OUTCNT counts the lines written by this call only; the Finally block uses it to
            ' decide between deleting the file and adding to CHKCNT.
            OUTCNT = 0
            ' While this flag is True, the Finally block closes the writer, which covers an
            ' exception thrown before the normal close below.
            flg_streamOpen = True

            objCmd = DBC.ExecuteSql2(SQL)

            If objCmd.HasRows = True Then
                Do While objCmd.Read

                    ' The year column is converted to Date, and only its year is used when the
                    ' line is formatted.
                    Dim 年度 As Date = objCmd("tb1_年度")
                    Dim 処理年月 As String = objCmd("tb1_年度")
                    Dim 処理都道府県番号 As String = objCmd("tb1_都道府県番号")

                    ' The old insurer code is looked up by the current code, and a result of "0"
                    ' counts as not found.
                    Dim 処理保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objCmd("tb1_保険者番号"))
                    If 処理保険者番号 = "0" Then
                        処理保険者番号 = ""
                    End If

                    ' Uses the looked-up old code when there is one, otherwise the row's own
                    ' insurer number, padded to three digits; e.g. old code "12" gives "012", and
                    ' with no old code, insurer 5 gives "005".
                    Dim ret保険者番号 As String = Val(CStr(If(処理保険者番号 <> "", 処理保険者番号, objCmd("tb1_保険者番号")))).ToString("000")

                    ' The insurer name is looked up the same way and written inside double quotes,
                    ' so a comma in the name stays within one field.
                    Dim 処理保険者名 As String = Refer("保険者マスタ", "HNM", "HCD=" & objCmd("tb1_保険者番号"))

                    str = ""
                    ' Keeps the last two digits of the four-digit year, e.g. 2023 becomes "23".
                    str += 年度.ToString("yyyy").Substring(2, 2)

                    ' The prefecture is padded to two digits, e.g. 7 becomes "07".
                    str += "," & Val(objCmd("tb1_都道府県番号")).ToString("00")
                    str += "," & ret保険者番号
                    str += "," & """" & 処理保険者名 & """"

                    ' The 23 amounts follow in column order, unformatted, giving 27 fields per
                    ' line.
                    str += "," & objCmd("tb1_S023")
                    str += "," & objCmd("tb1_S024")
                    str += "," & objCmd("tb1_S025")
                    str += "," & objCmd("tb1_S026")
                    str += "," & objCmd("tb1_S027")
                    str += "," & objCmd("tb1_S028")
                    str += "," & objCmd("tb1_S029")
                    str += "," & objCmd("tb1_S030")
                    str += "," & objCmd("tb1_S031")
                    str += "," & objCmd("tb1_S032")
                    str += "," & objCmd("tb1_S033")
                    str += "," & objCmd("tb1_S034")
                    str += "," & objCmd("tb1_S035")
                    str += "," & objCmd("tb1_S036")
                    str += "," & objCmd("tb1_S037")
                    str += "," & objCmd("tb1_S038")
                    str += "," & objCmd("tb1_S039")
                    str += "," & objCmd("tb1_S040")
                    str += "," & objCmd("tb1_S041")
                    str += "," & objCmd("tb1_S042")
                    str += "," & objCmd("tb1_S043")
                    str += "," & objCmd("tb1_S044")
                    str += "," & objCmd("tb1_S045")

                    ' The whole line passes through CNM_CUT before it is written, and each written
                    ' line raises OUTCNT by one.
                    objWriter.WriteLine(CNM_CUT(str))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            ' Closing here and clearing the flag keeps the Finally block from closing the writer a
            ' second time.
            objWriter.Close()
            flg_streamOpen = False

            ' The jump leaves the Try, so the Finally block runs first and then control reaches
            ' STEP_END.
            GoTo STEP_END

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("産FD繰国 " & ex.Message, ex)
        Finally
            If flg_streamOpen = True Then
                objWriter.Close()
            End If
            '出力件数無ければファイル消し
            If OUTCNT = 0 And File.Exists(pPATH) Then
                ' Because the file was opened in append mode, it is deleted only when it holds no
                ' lines at all, so lines written into the same file by earlier calls are kept.
                If New FileInfo(pPATH).Length = 0 Then
                    File.Delete(pPATH)
                End If
            Else
                ' CHKCNT is a running total across calls, so it is not reset here.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader comes from DBC.ExecuteSql2 and is disposed here on both the normal path
            ' and the exception path.
            If objCmd IsNot Nothing Then
                objCmd.Dispose()
            End If
        End Try

STEP_END:
        ' Reached only when no exception was thrown, so the method returns True or throws and
        ' never returns False.
        rtn = True
        Return rtn
    End Function
#End Region

#Region "産FD繰計国"
    ''' <summary>
    ''' Writes one total line per row whose insurer number is 0 from the totals table for the given
    ''' year and prefecture, with the same file handling and counters as 産FD繰国.
    ''' </summary>
    Public Function 産FD繰計国(ByVal pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim rtn As Boolean
        Dim objCmd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim str As String = ""
        Dim sw As New StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        Dim objWriter As StreamWriter = sw
        Dim flg_streamOpen As Boolean = False
        SQL = "SELECT "

        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.S123 As tb1_S123"
        SQL += ",tb1.S124 As tb1_S124"
        SQL += ",tb1.S125 As tb1_S125"
        SQL += ",tb1.S126 As tb1_S126"
        SQL += ",tb1.S127 As tb1_S127"
        SQL += ",tb1.S128 As tb1_S128"
        SQL += ",tb1.S129 As tb1_S129"
        SQL += ",tb1.S130 As tb1_S130"
        SQL += ",tb1.S131 As tb1_S131"
        SQL += ",tb1.S132 As tb1_S132"
        SQL += ",tb1.S133 As tb1_S133"
        SQL += ",tb1.S134 As tb1_S134"
        SQL += ",tb1.S135 As tb1_S135"
        SQL += ",tb1.S136 As tb1_S136"
        SQL += ",tb1.S137 As tb1_S137"
        SQL += ",tb1.S138 As tb1_S138"
        SQL += ",tb1.S139 As tb1_S139"
        SQL += ",tb1.S140 As tb1_S140"
        SQL += ",tb1.S141 As tb1_S141"
        SQL += ",tb1.S142 As tb1_S142"
        SQL += ",tb1.S143 As tb1_S143"
        SQL += ",tb1.S144 As tb1_S144"
        SQL += ",tb1.S145 As tb1_S145"

        SQL += " FROM 繰入金額計S   As tb1 "
        ' Unlike 産FD繰国, this keeps only rows with insurer number 0 and reads the amount columns
        ' S123 to S145.
        SQL += "  WHERE tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND tb1.保険者番号=0"
        SQL += " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        rtn = False

        Try

            OUTCNT = 0
            flg_streamOpen = True

            objCmd = DBC.ExecuteSql2(SQL)

            If objCmd.HasRows = True Then
                Do While objCmd.Read

                    Dim 年度 As Date = objCmd("tb1_年度")

                    str = ""
                    str += 年度.ToString("yyyy").Substring(2, 2)

                    str += "," & Val(objCmd("tb1_都道府県番号")).ToString("00")
                    ' The insurer field is always "0" and no name field is written, so each line
                    ' has 26 fields instead of 27.
                    str += "," & "0"

                    str += "," & objCmd("tb1_S123")
                    str += "," & objCmd("tb1_S124")
                    str += "," & objCmd("tb1_S125")
                    str += "," & objCmd("tb1_S126")
                    str += "," & objCmd("tb1_S127")
                    str += "," & objCmd("tb1_S128")
                    str += "," & objCmd("tb1_S129")
                    str += "," & objCmd("tb1_S130")
                    str += "," & objCmd("tb1_S131")
                    str += "," & objCmd("tb1_S132")
                    str += "," & objCmd("tb1_S133")
                    str += "," & objCmd("tb1_S134")
                    str += "," & objCmd("tb1_S135")
                    str += "," & objCmd("tb1_S136")
                    str += "," & objCmd("tb1_S137")
                    str += "," & objCmd("tb1_S138")
                    str += "," & objCmd("tb1_S139")
                    str += "," & objCmd("tb1_S140")
                    str += "," & objCmd("tb1_S141")
                    str += "," & objCmd("tb1_S142")
                    str += "," & objCmd("tb1_S143")
                    str += "," & objCmd("tb1_S144")
                    str += "," & objCmd("tb1_S145")

                    objWriter.WriteLine(CNM_CUT(str))
                    OUTCNT = OUTCNT + 1

                Loop
            End If

            objWriter.Close()
            flg_streamOpen = False

            GoTo STEP_END

        Catch ex As Exception
            Throw New Exception("産FD繰計国 " & ex.Message, ex)
        Finally
            If flg_streamOpen = True Then
                objWriter.Close()
            End If
            '出力件数無ければファイル消し
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                ' This removes only an empty file, so lines appended to the same path by earlier
                ' calls survive a call that wrote nothing.
                File.Delete(pPATH)
            Else
                ' When no line was written, OUTCNT is 0 and CHKCNT is unchanged.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If objCmd IsNot Nothing Then
                objCmd.Dispose()
            End If
        End Try

STEP_END:
        rtn = True
        Return rtn
    End Function
#End Region

    ''' <summary>
    ''' Loads a Shift-JIS CSV file into 繰入金額SWK, one record per line, and returns True when at least
    ''' one line was read. It returns False when the file is missing or has no lines.
    ''' </summary>
    Public Function 産001国WKIN(ByVal gFILE As String) As Boolean
        Dim WW_CNT As Integer
        Dim idx As Integer
        Dim i_Col As Integer
        Dim WW_READ As Integer
        Dim csvParser As FileIO.TextFieldParser = Nothing

        産001国WKIN = False

        Try
            If File.Exists(gFILE) = False Then
                産001国WKIN = False
                Exit Function
            End If

            ' WW_READ is the zero-based index of the current line within this file, so -1 means no
            ' line has been read yet.
            WW_READ = -1
            WW_CNT = 0

            Dim textEnc As Text.Encoding = System.Text.Encoding.GetEncoding(932)
            csvParser = New FileIO.TextFieldParser(gFILE, textEnc)
            csvParser.TextFieldType = FileIO.FieldType.Delimited
            ' Only the comma is a delimiter; TextFieldParser also handles fields enclosed in
            ' quotes.
            csvParser.Delimiters = New String() {","}

            ' On the first call the array has 301 field slots and one record slot, and new records
            ' start at index 0.
            If 繰入金額SWK Is Nothing = True Then
                ReDim 繰入金額SWK(300, 0)
                WW_CNT = 0
            Else
                ' On later calls this adds one slot, and WW_CNT points at it. For example, 5
                ' records (indexes 0 to 4) give a length of 6 and WW_CNT of 5. If the file has no
                ' lines, this slot is removed again after reading.
                ReDim Preserve 繰入金額SWK(300, 繰入金額SWK.GetLength(1))
                WW_CNT = 繰入金額SWK.GetLength(1) - 1
            End If

            Do While Not csvParser.EndOfData

                ' Blank lines are skipped by the parser and do not produce records.
                Dim line() As String = csvParser.ReadFields() ' 行を読み込み

                Dim array() As String = Nothing
                ' Each line is spread over a fixed 500-field buffer, so short lines give empty
                ' strings rather than index errors; only indexes 0 to 29 are read below.
                ReDim array(500)
                For i_Col = 0 To 499
                    If i_Col <= line.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field,
                        ' including any that were inside quotes.
                        array(i_Col) = line(i_Col).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        array(i_Col) = ""
                    End If
                Next

                '項目チェック
                WW_READ = WW_READ + 1
                ' The first line uses the slot made before the loop, and each later line adds one
                ' more record slot.
                If WW_READ > 0 Then
                    ReDim Preserve 繰入金額SWK(300, 繰入金額SWK.GetLength(1))
                End If

                ' Every field of the new record starts as an empty string, so fields 5, 8, 13 and
                ' 16, which are not copied below, stay empty.
                For idx = 0 To 繰入金額SWK.GetLength(0) - 1
                    繰入金額SWK(idx, WW_READ + WW_CNT) = ""
                Next

                繰入金額SWK(0, WW_READ + WW_CNT) = array(0).TrimEnd.Replace("""", "") '年度
                繰入金額SWK(1, WW_READ + WW_CNT) = array(1).TrimEnd.Replace("""", "") '都道府県番号
                繰入金額SWK(2, WW_READ + WW_CNT) = array(2).TrimEnd.Replace("""", "") '保険者番号
                繰入金額SWK(3, WW_READ + WW_CNT) = array(3).TrimEnd.Replace("""", "")
                繰入金額SWK(4, WW_READ + WW_CNT) = array(4).TrimEnd.Replace("""", "")
                繰入金額SWK(6, WW_READ + WW_CNT) = array(6).TrimEnd.Replace("""", "")
                繰入金額SWK(7, WW_READ + WW_CNT) = array(7).TrimEnd.Replace("""", "")
                繰入金額SWK(9, WW_READ + WW_CNT) = array(9).TrimEnd.Replace("""", "")
                繰入金額SWK(10, WW_READ + WW_CNT) = array(10).TrimEnd.Replace("""", "")
                繰入金額SWK(11, WW_READ + WW_CNT) = array(11).TrimEnd.Replace("""", "")
                繰入金額SWK(12, WW_READ + WW_CNT) = array(12).TrimEnd.Replace("""", "")
                繰入金額SWK(14, WW_READ + WW_CNT) = array(14).TrimEnd.Replace("""", "")
                繰入金額SWK(15, WW_READ + WW_CNT) = array(15).TrimEnd.Replace("""", "")
                繰入金額SWK(17, WW_READ + WW_CNT) = array(17).TrimEnd.Replace("""", "")
                繰入金額SWK(18, WW_READ + WW_CNT) = array(18).TrimEnd.Replace("""", "")
                繰入金額SWK(19, WW_READ + WW_CNT) = array(19).TrimEnd.Replace("""", "")
                繰入金額SWK(20, WW_READ + WW_CNT) = array(20).TrimEnd.Replace("""", "")
                繰入金額SWK(21, WW_READ + WW_CNT) = array(21).TrimEnd.Replace("""", "")
                繰入金額SWK(22, WW_READ + WW_CNT) = array(22).TrimEnd.Replace("""", "")
                繰入金額SWK(23, WW_READ + WW_CNT) = array(23).TrimEnd.Replace("""", "")
                繰入金額SWK(24, WW_READ + WW_CNT) = array(24).TrimEnd.Replace("""", "")
                繰入金額SWK(25, WW_READ + WW_CNT) = array(25).TrimEnd.Replace("""", "")
                繰入金額SWK(26, WW_READ + WW_CNT) = array(26).TrimEnd.Replace("""", "")
                繰入金額SWK(27, WW_READ + WW_CNT) = array(27).TrimEnd.Replace("""", "")
                繰入金額SWK(28, WW_READ + WW_CNT) = array(28).TrimEnd.Replace("""", "")
                繰入金額SWK(29, WW_READ + WW_CNT) = array(29).TrimEnd.Replace("""", "")

            Loop

            ' The Finally block closes the parser again, which also covers an exception thrown
            ' while reading.
            csvParser.Close()

            ' When the file had no lines, the slot added before the loop is removed; e.g. 5
            ' earlier records give WW_CNT 5 and an upper bound back to 4, while a first call
            ' leaves an upper bound of -1, meaning zero records.
            If WW_READ < 0 Then ReDim Preserve 繰入金額SWK(300, WW_CNT - 1)
            If WW_READ >= 0 Then
                産001国WKIN = True
            End If

        Catch ex As Exception
            ' The method name is prefixed to the message and the cause is kept as the inner
            ' exception.
            Throw New Exception("産001国WKIN " & ex.Message, ex)
        Finally
            If csvParser IsNot Nothing Then
                csvParser.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads a Shift-JIS CSV file into 様式2SWK the same way 産001国WKIN fills 繰入金額SWK, but it copies
    ''' every field from 0 to 14.
    ''' </summary>
    Public Function 産02国WKIN(ByVal gFILE As String) As Boolean
        Dim WW_CNT As Integer
        Dim idx As Integer
        Dim i_Col As Integer
        Dim WW_READ As Integer
        Dim csvParser As FileIO.TextFieldParser = Nothing

        産02国WKIN = False

        Try
            If File.Exists(gFILE) = False Then
                産02国WKIN = False
                Exit Function
            End If

            WW_READ = -1
            WW_CNT = 0

            Dim textEnc As Text.Encoding = System.Text.Encoding.GetEncoding(932)
            csvParser = New FileIO.TextFieldParser(gFILE, textEnc)
            csvParser.TextFieldType = FileIO.FieldType.Delimited
            csvParser.Delimiters = New String() {","}

            If 様式2SWK Is Nothing = True Then
                ReDim 様式2SWK(300, 0)
                WW_CNT = 0
            Else
                ' Adds one empty record slot at the end, and WW_CNT becomes its index, so the
                ' first line of this file lands after the records already loaded.
                ReDim Preserve 様式2SWK(300, 様式2SWK.GetLength(1))
                WW_CNT = 様式2SWK.GetLength(1) - 1
            End If

            Do While Not csvParser.EndOfData

                Dim line() As String = csvParser.ReadFields() ' 行を読み込み

                Dim array() As String = Nothing
                ReDim array(500)
                For i_Col = 0 To 499
                    If i_Col <= line.Length - 1 Then
                        array(i_Col) = line(i_Col).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        array(i_Col) = ""
                    End If
                Next

                '項目チェック
                WW_READ = WW_READ + 1
                If WW_READ > 0 Then
                    ReDim Preserve 様式2SWK(300, 様式2SWK.GetLength(1))
                End If

                ' All 301 fields are cleared, and only fields 0 to 14 receive values below.
                For idx = 0 To 様式2SWK.GetLength(0) - 1
                    様式2SWK(idx, WW_READ + WW_CNT) = ""
                Next

                様式2SWK(0, WW_READ + WW_CNT) = array(0).TrimEnd.Replace("""", "")
                様式2SWK(1, WW_READ + WW_CNT) = array(1).TrimEnd.Replace("""", "")
                様式2SWK(2, WW_READ + WW_CNT) = array(2).TrimEnd.Replace("""", "")
                様式2SWK(3, WW_READ + WW_CNT) = array(3).TrimEnd.Replace("""", "")
                様式2SWK(4, WW_READ + WW_CNT) = array(4).TrimEnd.Replace("""", "")
                様式2SWK(5, WW_READ + WW_CNT) = array(5).TrimEnd.Replace("""", "")
                様式2SWK(6, WW_READ + WW_CNT) = array(6).TrimEnd.Replace("""", "")
                様式2SWK(7, WW_READ + WW_CNT) = array(7).TrimEnd.Replace("""", "")
                様式2SWK(8, WW_READ + WW_CNT) = array(8).TrimEnd.Replace("""", "")
                様式2SWK(9, WW_READ + WW_CNT) = array(9).TrimEnd.Replace("""", "")
                様式2SWK(10, WW_READ + WW_CNT) = array(10).TrimEnd.Replace("""", "")
                様式2SWK(11, WW_READ + WW_CNT) = array(11).TrimEnd.Replace("""", "")
                様式2SWK(12, WW_READ + WW_CNT) = array(12).TrimEnd.Replace("""", "")
                様式2SWK(13, WW_READ + WW_CNT) = array(13).TrimEnd.Replace("""", "")
                様式2SWK(14, WW_READ + WW_CNT) = array(14).TrimEnd.Replace("""", "")
            Loop

            csvParser.Close()

            ' With no lines read, the array shrinks back to its size before this call; e.g. 3
            ' earlier records give WW_CNT 3 and an upper bound back to 2.
            If WW_READ < 0 Then ReDim Preserve 様式2SWK(300, WW_CNT - 1)
            If WW_READ >= 0 Then
                産02国WKIN = True
            End If

        Catch ex As Exception
            ' The method name is prefixed to the message and the cause is kept as the inner
            ' exception.
            Throw New Exception("産02国WKIN " & ex.Message, ex)
        Finally
            If csvParser IsNot Nothing Then
                csvParser.Close()
            End If
        End Try
    End Function

End Class
