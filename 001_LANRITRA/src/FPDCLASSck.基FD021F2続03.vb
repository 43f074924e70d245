Option Explicit On

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends one type-06 record per 様式21HF2N row for one insurer: a quoted key, a literal 0, then
    ''' the five H056I to H060I values as stored. The key is "1F606", the last two digits of the
    ''' year, the prefecture as two digits and the insurer as three digits, so year 2023, prefecture
    ''' 13 and insurer 7 give "1F6062313007". The result is True even when no row is found.
    ''' </summary>
    Function 基FD021F2続03(ByVal pPATH As String,
                              ByVal pﾈﾝﾄﾞ As String,
                              ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                              ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim MySelection As Odbc.OdbcDataReader = Nothing
        Dim WW_SELSTR As String = ""
        Dim WW_TEXT As String = ""
        Dim 保険者番号 As String
        ' WW_OPEN records whether objFile still needs closing in Finally, so the normal path,
        ' which closes it inside Try, does not close it twice.
        Dim WW_OPEN As Boolean = False


        WW_SELSTR = "select "
        WW_SELSTR = WW_SELSTR & " tb1.年度 As tb1_年度"
        WW_SELSTR = WW_SELSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        WW_SELSTR = WW_SELSTR & ",tb1.保険者番号 As tb1_保険者番号"
        WW_SELSTR = WW_SELSTR & ",tb1.H056I As tb1_H056I"
        WW_SELSTR = WW_SELSTR & ",tb1.H057I As tb1_H057I"
        WW_SELSTR = WW_SELSTR & ",tb1.H058I As tb1_H058I"
        WW_SELSTR = WW_SELSTR & ",tb1.H059I As tb1_H059I"
        WW_SELSTR = WW_SELSTR & ",tb1.H060I As tb1_H060I"

        WW_SELSTR = WW_SELSTR & " from 様式21HF2N As tb1 "
        ' The three parameters go into the query as given, without Val, so prefecture and insurer
        ' must arrive as numeric text.
        WW_SELSTR = WW_SELSTR & "  where tb1.年度='" & pﾈﾝﾄﾞ & "'" & "   and   tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "   and   tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        WW_SELSTR = WW_SELSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD021F2続03 = False
        Dim fileEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened for append, so lines written to the same path by earlier calls stay
        ' in place. Because the writer opens before Try, a failure to open escapes without the
        ' method-name prefix and skips the Finally cleanup.
        Dim objFile As New System.IO.StreamWriter(pPATH, True, fileEncoding)
        WW_OPEN = True

        Try
            ' OUTCNT is shared with the other output methods and reset here, so Finally counts
            ' only this call's lines toward CHKCNT.
            OUTCNT = 0
            MySelection = DBC.ExecuteSql2(WW_SELSTR)

            '    件数カウント
            If MySelection.HasRows Then
                '    該当レコードがあった場合
                While MySelection.Read

                    ' The year column becomes a Date so that yyyy always yields four digits, of
                    ' which the key keeps the last two.
                    Dim LinD As Date = MySelection("tb1_年度")
                    Dim wwネンド As String = MySelection("tb1_年度")
                    Dim wwトドウフケン As String = MySelection("tb1_都道府県番号")

                    Dim 保険者番号変換 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MySelection("tb1_保険者番号"))

                    ' An OLDHCD of "0" means no former number, so the current insurer number is
                    ' used. The chosen number is then padded to three digits: 7 becomes "007", and
                    ' numbers above 999 print in full.
                    If 保険者番号変換 = "0" Then
                        保険者番号変換 = ""
                    End If

                    保険者番号 = Val(CStr(If(保険者番号変換 <> "", 保険者番号変換, MySelection("tb1_保険者番号")))).ToString("000")


                    WW_TEXT = ""
                    WW_TEXT &= """1F606" & LinD.ToString("yyyy").Substring(2, 2) & Val(MySelection("tb1_都道府県番号")).ToString("00") & 保険者番号 & """"
                    ' The second field is always 0 for this record type.
                    WW_TEXT &= "," & 0

                    ' These values are concatenated as read, without the Val wrapping that the
                    ' summary file uses.
                    WW_TEXT &= "," & MySelection("tb1_H056I")
                    WW_TEXT &= "," & MySelection("tb1_H057I")
                    WW_TEXT &= "," & MySelection("tb1_H058I")
                    WW_TEXT &= "," & MySelection("tb1_H059I")
                    WW_TEXT &= "," & MySelection("tb1_H060I")

                    objFile.WriteLine(CNM_CUT(WW_TEXT))
                    OUTCNT = OUTCNT + 1

                End While
            End If
            objFile.Close()
            WW_OPEN = False

        Catch ex As Exception
            Throw New Exception("基FD021F2続03 " & ex.Message, ex)
        Finally
            '   クローズ
            If WW_OPEN Then
                objFile.Close()
            End If
            ' A call that finds no rows deletes the file only while it is empty, so output that
            ' earlier calls appended survives. Otherwise this call's count is added to CHKCNT.
            If (OUTCNT = 0) And (System.IO.File.Exists(pPATH) = True) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            'CLOSE
            If MySelection IsNot Nothing Then MySelection.Dispose()


        End Try

        基FD021F2続03 = True

    End Function

    ''' <summary>
    ''' Updates H001 in 様式21HF2N from field 1 of each 入力WK column whose record type in row 25 is
    ''' "1F6", whose line number in row 24 is 1, and whose CONTL SEL for the same year, prefecture
    ''' and insurer equals 1. The scan stops at the first column whose row 0 is Nothing or empty.
    ''' </summary>
    Function 基FD021F2続入1() As Boolean

        Dim vCMD As String
        Dim i As Integer
        Dim WW_D1 As String
        Dim WWNEND As String
        Dim WW_C As String
        Dim WW_RETUCD As Integer


        基FD021F2続入1 = False

        Try
            ' With no input array the method returns False at once, unlike the True returned after
            ' a scan that updates nothing.
            If 入力WK Is Nothing Then
                基FD021F2続入1 = False
                Exit Function
            End If

            'UPDATE

            vCMD = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                End If

                If 入力WK(0, i) = "" Then
                    Exit For
                End If

                WWNEND = 入力WK(21, i)
                ' Row 21 holds the year as yyyymmdd, so "20230401" becomes "2023/04/01". A value
                ' shorter than eight characters makes Substring throw, and the exception leaves
                ' with the method-name prefix.
                WW_D1 = WWNEND.Substring(0, 4) & "/" & WWNEND.Substring(4, 2) & "/" & WWNEND.Substring(6, 2)

                ' And, not AndAlso, so the CONTL lookup runs for every scanned column even when
                ' the first two tests already fail. Columns that fail fall to the Else branch and
                ' jump to the next column.
                If 入力WK(25, i) = "1F6" And 入力WK(24, i) = 1 _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                Else
                    GoTo Continue_i
                End If

                WW_C = ""

                vCMD = ""
                vCMD = vCMD & "UPDATE 様式21HF2N"
                vCMD = vCMD & "   SET "

                ' The filter above already requires row 24 to equal 1, so H001 is always set and
                ' the update always runs for a column that gets this far.
                If 入力WK(24, i) = 1 Then
                    ' SQL数値_81 throws for non-numeric input, which ends the whole loop. Columns
                    ' updated before that point are not revisited.
                    vCMD = vCMD & WW_C & "H001 = " & SQL数値_81(入力WK(1, i))
                    WW_C = ","
                End If


                vCMD = vCMD & " WHERE "
                vCMD = vCMD & "年度 = '" & SQL文字列_81(WW_D1) & "'"
                vCMD = vCMD & " AND 都道府県番号 = " & SQL数値_81(入力WK(22, i))
                vCMD = vCMD & " AND 保険者番号 = " & SQL数値_81(入力WK(23, i))

                If 入力WK(24, i) = 1 Then
                    WW_RETUCD = DBC.ExecuteSql5(vCMD)
                End If

Continue_i:
            Next i
        Catch ex As Exception
            Throw New Exception("基FD021F2続入1 " & ex.Message, ex)
        End Try

        基FD021F2続入1 = True

    End Function

    ''' <summary>
    ''' Same scan as 基FD021F2続入1, but gNO1 picks the line number in row 24 and gINDX picks the
    ''' column set. With gINDX 3 and gNO1 2, each matching column sets H01003 from field 1 and
    ''' H05603 to H06003 from fields 2 to 6.
    ''' </summary>
    Function 基FD021F2続入2(gINDX As Integer, gNO1 As Integer) As Boolean

        Dim vCMD As String
        Dim i As Integer
        Dim WW_D1 As String
        Dim WWNEND As String
        Dim WW_C As String
        Dim WW_RETUCD As Integer


        基FD021F2続入2 = False

        Try
            If 入力WK Is Nothing Then
                基FD021F2続入2 = False
                Exit Function
            End If

            'UPDATE

            vCMD = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                End If

                If 入力WK(0, i) = "" Then
                    Exit For
                End If

                WWNEND = 入力WK(21, i)
                WW_D1 = WWNEND.Substring(0, 4) & "/" & WWNEND.Substring(4, 2) & "/" & WWNEND.Substring(6, 2)

                If 入力WK(25, i) = "1F6" And 入力WK(24, i) = gNO1 _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                Else
                    GoTo Continue_i
                End If

                WW_C = ""

                vCMD = ""
                vCMD = vCMD & "UPDATE 様式21HF2N"
                vCMD = vCMD & "   SET "

                If 入力WK(24, i) = gNO1 Then
                    ' The text field is quoted after its single quotes are doubled, and Nothing
                    ' becomes ''. gINDX 3 is formatted as "03", giving the column name H01003.
                    vCMD = vCMD & WW_C & "H010" & Val(gINDX).ToString("00") & " = '" & SQL文字列_81(入力WK(1, i)) & "'"
                    WW_C = ","
                End If

                If 入力WK(24, i) = gNO1 Then
                    ' The numeric fields go in unquoted after SQL数値_81 has checked them, so one
                    ' bad value in fields 2 to 6 throws before any update for that column runs.
                    vCMD = vCMD & WW_C & "H056" & Val(gINDX).ToString("00") & " = " & SQL数値_81(入力WK(2, i))
                    WW_C = ","
                End If
                If 入力WK(24, i) = gNO1 Then
                    vCMD = vCMD & WW_C & "H057" & Val(gINDX).ToString("00") & " = " & SQL数値_81(入力WK(3, i))
                    WW_C = ","
                End If
                If 入力WK(24, i) = gNO1 Then
                    vCMD = vCMD & WW_C & "H058" & Val(gINDX).ToString("00") & " = " & SQL数値_81(入力WK(4, i))
                    WW_C = ","
                End If

                If 入力WK(24, i) = gNO1 Then
                    vCMD = vCMD & WW_C & "H059" & Val(gINDX).ToString("00") & " = " & SQL数値_81(入力WK(5, i))
                    WW_C = ","
                End If

                If 入力WK(24, i) = gNO1 Then
                    vCMD = vCMD & WW_C & "H060" & Val(gINDX).ToString("00") & " = " & SQL数値_81(入力WK(6, i))
                    WW_C = ","
                End If


                vCMD = vCMD & " WHERE "
                vCMD = vCMD & "年度 = '" & SQL文字列_81(WW_D1) & "'"
                vCMD = vCMD & " AND 都道府県番号 = " & SQL数値_81(入力WK(22, i))
                vCMD = vCMD & " AND 保険者番号 = " & SQL数値_81(入力WK(23, i))

                If 入力WK(24, i) = gNO1 Then
                    WW_RETUCD = DBC.ExecuteSql5(vCMD)
                End If

Continue_i:
            Next i
        Catch ex As Exception
            Throw New Exception("基FD021F2続入2 " & ex.Message, ex)
        End Try

        基FD021F2続入2 = True

    End Function

    ''' <summary>
    ''' Handles line number 6. It sets H056I to H060I from fields 2 to 6 and always sets 省令8条, then
    ''' updates the row that matches the year, prefecture and insurer.
    ''' </summary>
    Function 基FD021F2続入3() As Boolean

        Dim vCMD As String
        Dim i As Integer
        Dim WW_D1 As String
        Dim WWNEND As String
        Dim WW_TCD As String
        Dim WW_HCD As String
        Dim WW_C As String
        Dim WW_RETUCD As Integer

        基FD021F2続入3 = False

        Try
            If 入力WK Is Nothing Then
                基FD021F2続入3 = False
                Exit Function
            End If

            'UPDATE

            vCMD = ""

            For i = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                End If

                If 入力WK(0, i) = "" Then
                    Exit For
                End If

                WWNEND = 入力WK(21, i)
                WW_D1 = WWNEND.Substring(0, 4) & "/" & WWNEND.Substring(4, 2) & "/" & WWNEND.Substring(6, 2)
                WW_TCD = 入力WK(22, i)
                WW_HCD = 入力WK(23, i)

                If 入力WK(25, i) = "1F6" And 入力WK(24, i) = 6 _
                    And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0) = 1 Then
                Else
                    GoTo Continue_i
                End If

                WW_C = ""
                vCMD = ""
                vCMD = vCMD & "UPDATE 様式21HF2N"
                vCMD = vCMD & "   SET "

                If 入力WK(24, i) = 6 Then
                    vCMD = vCMD & WW_C & "H056I = " & SQL数値_81(入力WK(2, i))
                    WW_C = ","
                End If
                If 入力WK(24, i) = 6 Then
                    vCMD = vCMD & WW_C & "H057I = " & SQL数値_81(入力WK(3, i))
                    WW_C = ","
                End If
                If 入力WK(24, i) = 6 Then
                    vCMD = vCMD & WW_C & "H058I = " & SQL数値_81(入力WK(4, i))
                    WW_C = ","
                End If

                If 入力WK(24, i) = 6 Then
                    vCMD = vCMD & WW_C & "H059I = " & SQL数値_81(入力WK(5, i))
                    WW_C = ","
                End If


                If 入力WK(24, i) = 6 Then
                    vCMD = vCMD & WW_C & "H060I = " & SQL数値_81(入力WK(6, i))
                    WW_C = ","
                End If

                ' 省令8条 is copied from the 算定省令 column of CONTL for the same year, prefecture and
                ' insurer. This lookup uses the raw yyyymmdd year, while the WHERE clause uses the
                ' slash form. CStr turns the looked-up value into text before its quotes are
                ' doubled.
                vCMD = vCMD & WW_C & "省令8条 = '" & SQL文字列_81(CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & WWNEND & " AND TCD=" & WW_TCD & " AND HCD=" & WW_HCD, 0))) & "'"
                WW_C = ","

                vCMD = vCMD & " WHERE "
                vCMD = vCMD & "年度 = '" & SQL文字列_81(WW_D1) & "'"
                vCMD = vCMD & " AND 都道府県番号 = " & SQL数値_81(入力WK(22, i))
                vCMD = vCMD & " AND 保険者番号 = " & SQL数値_81(入力WK(23, i))

                If 入力WK(24, i) = 6 Then
                    WW_RETUCD = DBC.ExecuteSql5(vCMD)
                End If

Continue_i:
            Next i
        Catch ex As Exception
            Throw New Exception("基FD021F2続入3 " & ex.Message, ex)
        End Try

        基FD021F2続入3 = True

    End Function

    ''' <summary>
    ''' Deletes the 様式21HF2N row for every CONTL column with row 106 equal to 1 and row 17 equal to
    ''' 0. No prefecture filter is applied, so columns of any prefecture are removed. The scan ends
    ''' at the first column whose row 0 is empty.
    ''' </summary>
    Function 基FD021F2続削() As Boolean

        Dim WW_CMD As String
        Dim i As Integer
        Dim WWNEND As String
        Dim WW_D1 As String
        Dim WW_RETUCD As Integer

        基FD021F2続削 = False

        Try

            WW_CMD = ""


            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                ' Row 17 equal to 0 here is the opposite of the row 17 equal to 1 that 基FD021F2続前
                ' inserts for.
                If CONTL(106, i) = 1 And CONTL(17, i) = 0 Then
                Else
                    GoTo Continue_i
                End If

                WWNEND = CONTL(1, i)
                ' Date.Parse rejects an impossible date such as "20231345". Its result is stored
                ' back into a String, so the year literal in the WHERE clause takes the current
                ' culture's date format.
                WW_D1 = Date.Parse(WWNEND.Substring(0, 4) & "/" & WWNEND.Substring(4, 2) & "/" & WWNEND.Substring(6, 2))

                WW_CMD = ""
                WW_CMD = WW_CMD & "DELETE FROM 様式21HF2N"

                WW_CMD = WW_CMD & " WHERE "
                WW_CMD = WW_CMD & "年度 = '" & WW_D1 & "'"
                ' Prefecture and insurer are placed unquoted, so CONTL must hold numeric text in
                ' rows 2 and 3.
                WW_CMD = WW_CMD & " AND 都道府県番号 = " & CONTL(2, i)
                WW_CMD = WW_CMD & " AND 保険者番号 = " & CONTL(3, i)

                WW_RETUCD = DBC.ExecuteSql5(WW_CMD)

Continue_i:
            Next i
            基FD021F2続削 = True
        Catch ex As Exception
            Throw New Exception("基FD021F2続削 " & ex.Message, ex)
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Inserts an empty 様式21HF2N row for each CONTL column of this prefecture where row 106 and row
    ''' 17 equal 1 and Exist returns True. It returns True even when nothing is inserted.
    ''' </summary>
    Function 基FD021F2続前(ByVal gﾈﾝﾄﾞ As String,
                           ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim WW_CMD As String
        Dim i As Integer
        Dim WW_RETUCD As Integer

        基FD021F2続前 = False

        Try

            WW_CMD = ""

            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                '都道府県はプログラム引数と同じであること
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") _
                    And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF2N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) _
                    And CONTL(106, i) = 1 And CONTL(17, i) = 1 Then
                Else
                    '現在対象外
                    GoTo Continue_i
                End If

                ' The prefecture is matched zero-padded, so "3" is compared as "03". Because the
                ' condition uses And, Decimal.Parse and Exist run for every scanned column, and a
                ' non-numeric insurer number in any of them throws.
                WW_CMD = ""
                WW_CMD = WW_CMD & "Insert Into 様式21HF2N"
                WW_CMD = WW_CMD & "  ("
                WW_CMD = WW_CMD & "年度"
                WW_CMD = WW_CMD & ",都道府県番号"
                WW_CMD = WW_CMD & ",保険者番号"
                WW_CMD = WW_CMD & ",H01001"
                WW_CMD = WW_CMD & ",H01002"
                WW_CMD = WW_CMD & ",H01003"
                WW_CMD = WW_CMD & ",H01004"
                WW_CMD = WW_CMD & ",H01005"
                WW_CMD = WW_CMD & ",H01006"
                WW_CMD = WW_CMD & ",H01007"
                WW_CMD = WW_CMD & ",H01008"
                WW_CMD = WW_CMD & ",H01009"
                WW_CMD = WW_CMD & ",省令8条"
                WW_CMD = WW_CMD & ") Values  ("
                ' A blank year is stored as null. Otherwise the year is quoted as given.
                WW_CMD = WW_CMD & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                WW_CMD = WW_CMD & "," & CONTL(2, i)
                WW_CMD = WW_CMD & "," & CONTL(3, i)
                ' Ten empty strings follow, for H01001 to H01009 and 省令8条.
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"
                WW_CMD = WW_CMD & ",''"

                WW_CMD = WW_CMD & ")"

                WW_RETUCD = DBC.ExecuteSql5(WW_CMD)

Continue_i:
            Next i
            基FD021F2続前 = True
        Catch ex As Exception
            Throw New Exception("基FD021F2続前 " & ex.Message, ex)
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, so O'X becomes
    ''' O''X. Nothing becomes an empty string, and the caller supplies the surrounding quotes.
    ''' </summary>
    Private Shared Function SQL文字列_81(ByVal pVALUE As String) As String
        If pVALUE Is Nothing Then
            Return ""
        End If
        Return pVALUE.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks the value with invariant Float rules: surrounding spaces, a sign, a decimal point and
    ''' an exponent are accepted, but thousands separators are not, so "1,000" throws. It returns
    ''' the trimmed original text rather than a reformatted number, so " 1.5E2 " goes into the SQL
    ''' as "1.5E2". Nothing and "" both throw FormatException.
    ''' </summary>
    Private Shared Function SQL数値_81(ByVal pVALUE As String) As String
        Dim wwDEC As Decimal
        If pVALUE Is Nothing OrElse Not Decimal.TryParse(pVALUE, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, wwDEC) Then
            Throw New FormatException("数値ではありません: " & pVALUE)
        End If
        Return pVALUE.Trim()
    End Function
End Class
