' Exports rows of the 様式24H and 様式24HF1 tables as CSV lines in code page 932, appending them to a
' file. It also writes edited values from the shared 入力WK array back into 様式24HF1. Each export
' method builds a SELECT for one year, prefecture and insurer, and starts every line with a quoted
' record key. It passes each line through CNM_CUT, counts the lines in the shared OUTCNT and adds
' that count to the running CHKCNT. The two update methods walk 入力WK entry by entry and send one
' UPDATE per matching entry through DBC.ExecuteSql5. Every numeric value placed unquoted in SQL
' first passes 数値項目値, and text values have their single quotes doubled.
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Checks values that are pasted into SQL without quotes. The string must parse as a Decimal
    ''' under the invariant culture with Float style, which allows surrounding whitespace, a sign, a
    ''' decimal point and an exponent; otherwise a FormatException naming the value is thrown.
    ''' Nothing and "" both fail. The original text is returned unchanged rather than the parsed
    ''' number, so " 12" or "1e3" reach the SQL exactly as written.
    ''' </summary>
    Private Shared Function 数値項目値(ByVal pVal As String) As String
        Dim d As Decimal
        If pVal Is Nothing OrElse Not Decimal.TryParse(pVal, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Throw New System.FormatException("数値項目不正 " & pVal)
        End If
        Return pVal
    End Function

    ''' <summary>
    ''' Appends one CSV line per matching 様式24H row to pPATH. It returns True whenever it does not
    ''' throw, because the False assigned below is always replaced by Return True.
    ''' </summary>
    Public Function 基FD02531(ByVal pPATH As String, _
                              ByVal pﾈﾝﾄﾞ As String, _
                              ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                              ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim RS As OdbcDataReader = Nothing        ' nullは必ず
        Dim sql As String = ""
        Dim str As String = ""
        Dim ExistFlag As Boolean = False

        'SQLの作成///////////////////////////////////////////////////////////
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.入力フラグ As tb1_入力フラグ"
        sql += " from 様式24H As tb1 "
        ' The year is compared as quoted text with single quotes doubled, while both numbers go in
        ' bare after 数値項目値 has checked them. A non-numeric prefecture or insurer therefore throws
        ' before the file is opened.
        sql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & 数値項目値(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & 数値項目値(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02531 = False

        'ファイルオープン///////////////////////////////////////////////////////////
        '書込みデータ無の場合ファイルが作成されない
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened in append mode before the Try, so an existing file keeps its lines.
        ' A failure to open propagates unwrapped and never reaches the Finally. ExistFlag records
        ' whether the writer still needs closing.
        Dim writer As New System.IO.StreamWriter(pPATH, True, enc)
        ExistFlag = True    'ファイルオープン

        Try
            ' OUTCNT is shared class state. It is reset here so that it counts only this call's
            ' lines, and the Finally adds it to CHKCNT even while an exception is propagating.
            OUTCNT = 0

            RS = DBC.ExecuteSql2(sql)

            ' With no rows OUTCNT stays 0, so the Finally applies its empty-file rule.
            If RS.HasRows Then
                Do Until RS.Read() = False

                    ' The year column is converted to Date; only its four-digit year is used
                    ' below, and the last two digits of that year go into the record key.
                    Dim tb1_年度 As Date = RS("tb1_年度")
                    Dim I_年度 As String = RS("tb1_年度")
                    Dim I_都道府県番号 As String = RS("tb1_都道府県番号")

                    ' The insurer number is replaced by the OLDHCD that 保険者マスタ holds for this HCD.
                    ' A result of "0" counts as no mapping, and then the row's own insurer number
                    ' is used.
                    Dim wk As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wk = "0" Then
                        wk = ""
                    End If
                    ' Val reads the leading number of whichever code was chosen, and the result is
                    ' zero-padded to three digits, so 5 becomes "005".
                    Dim I_保険者番号 As String = Val(CStr(If(wk <> "", wk, RS("tb1_保険者番号")))).ToString("000")

                    str = ""
                    ' Example key: year 2023-04-01, prefecture 1 and insurer 5 with no OLDHCD give
                    ' "02531" & "23" & "01" & "005". This is written as "025312301005" in double
                    ' quotes, followed by a comma and the input flag.
                    str += """" & "02531" & tb1_年度.ToString("yyyy").Substring(2, 2) & _
                                    Val(RS("tb1_都道府県番号")).ToString("00") & _
                                    I_保険者番号 & """"

                    str += "," & RS("tb1_入力フラグ")

                    '２．書込み処理（ＣＳＶ編集処理）

                    writer.WriteLine(CNM_CUT(str))

                    OUTCNT += 1
                Loop
            End If
            ' Closing inside the Try flushes the buffered lines, so a write error is still wrapped
            ' by the Catch. Clearing ExistFlag keeps the Finally from closing the writer a second
            ' time.
            writer.Close()
            ExistFlag = False
        Catch ex As System.Exception
            ' Prefixes the method name to the message and keeps the original exception as the
            ' InnerException.
            Throw New System.Exception("基FD02531 " & ex.Message, ex)
        Finally
            If ExistFlag = True Then
                writer.Close()
            End If

            ' When no rows were written, the file is deleted only while it is empty, so lines it
            ' already held are kept, because the writer opened it for append. Otherwise this call's
            ' count is added to CHKCNT, which accumulates across calls while OUTCNT is reset on each
            ' call.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' RS is still Nothing when ExecuteSql2 itself throws, hence the check before Dispose.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        Return True
    End Function
#Region "■■■基FD025F101■■■"
    ''' <summary>
    ''' Works like 基FD02531 but reads 様式24HF1 and its twelve-column group chosen by p行. Each column
    ''' name gets p行 as a two-digit suffix, so p行 = 3 reads A01003, A03103 and so on up to A04003.
    ''' </summary>
    Public Function 基FD025F101(ByVal pPATH As String, ByVal p行 As Integer, _
                              ByVal pﾈﾝﾄﾞ As String, _
                              ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                              ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim RS As OdbcDataReader = Nothing        ' nullは必ず
        Dim sql As String = ""
        Dim str As String = ""
        Dim ExistFlag As Boolean = False

        'SQLの作成///////////////////////////////////////////////////////////
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        ' Each suffixed column is aliased to a fixed name, so the loop below reads the same names
        ' whatever p行 is. A p行 of 100 or more would produce a three-digit suffix.
        sql += ",tb1.A010" & p行.ToString("00") & " As tb1_A010"
        sql += ",tb1.A031" & p行.ToString("00") & " As tb1_A031"
        sql += ",tb1.A032" & p行.ToString("00") & " As tb1_A032"
        sql += ",tb1.A016" & p行.ToString("00") & " As tb1_A016"
        sql += ",tb1.A037" & p行.ToString("00") & " As tb1_A037"
        sql += ",tb1.A038" & p行.ToString("00") & " As tb1_A038"
        sql += ",tb1.A013" & p行.ToString("00") & " As tb1_A013"
        sql += ",tb1.A034" & p行.ToString("00") & " As tb1_A034"
        sql += ",tb1.A035" & p行.ToString("00") & " As tb1_A035"
        sql += ",tb1.A019" & p行.ToString("00") & " As tb1_A019"
        sql += ",tb1.A039" & p行.ToString("00") & " As tb1_A039"
        sql += ",tb1.A040" & p行.ToString("00") & " As tb1_A040"
        sql += " from 様式24HF1 As tb1 "
        sql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & 数値項目値(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & 数値項目値(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F101 = False

        'ファイルオープン///////////////////////////////////////////////////////////
        '書込みデータ無の場合ファイルが作成されない
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New System.IO.StreamWriter(pPATH, True, enc)
        ExistFlag = True    'ファイルオープン

        Try
            OUTCNT = 0

            RS = DBC.ExecuteSql2(sql)

            If RS.HasRows Then
                Do Until RS.Read() = False

                    Dim tb1_年度 As Date = RS("tb1_年度")
                    Dim I_年度 As String = RS("tb1_年度")
                    Dim I_都道府県番号 As String = RS("tb1_都道府県番号")

                    Dim wk As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wk = "0" Then
                        wk = ""
                    End If
                    Dim I_保険者番号 As String = Val(CStr(If(wk <> "", wk, RS("tb1_保険者番号")))).ToString("000")

                    Dim wk行 As String = p行.ToString("00")
                    str = ""
                    ' The key is "5F1", then the two-digit row, year, prefecture and insurer. For
                    ' example, p行 2, year 2023, prefecture 13 and insurer 7 give "5F1022313007".
                    str += """" & "5F1" & wk行 & tb1_年度.ToString("yyyy").Substring(2, 2) & _
                                    Val(RS("tb1_都道府県番号")).ToString("00") & _
                                    I_保険者番号 & """"


                    ' A010, A016, A013 and A019 are wrapped in double quotes as text; the other
                    ' eight fields are written bare. This field order matches 入力WK fields 1 to 12
                    ' as 基FD025F1入1 writes them back.
                    str += ",""" & RS("tb1_A010") & """"
                    str += "," & RS("tb1_A031")
                    str += "," & RS("tb1_A032")
                    str += ",""" & RS("tb1_A016") & """"
                    str += "," & RS("tb1_A037")
                    str += "," & RS("tb1_A038")
                    str += ",""" & RS("tb1_A013") & """"
                    str += "," & RS("tb1_A034")
                    str += "," & RS("tb1_A035")
                    str += ",""" & RS("tb1_A019") & """"
                    str += "," & RS("tb1_A039")
                    str += "," & RS("tb1_A040")

                    '２．書込み処理（ＣＳＶ編集処理）

                    writer.WriteLine(CNM_CUT(str))

                    OUTCNT += 1
                Loop
            End If
            writer.Close()
            ExistFlag = False
        Catch ex As System.Exception
            Throw New System.Exception("基FD025F101 " & ex.Message, ex)
        Finally
            If ExistFlag = True Then
                writer.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        Return True
    End Function
#End Region

#Region "■■■基FD025F102■■■"
    ''' <summary>
    ''' Exports the unsuffixed columns A041 to A050 of 様式24HF1. Its key prefix "5F105" equals the
    ''' "5F1" plus two-digit row that 基FD025F101 builds for p行 = 5. 基FD025F1入2 writes these same
    ''' columns from 入力WK entries whose row number is 5.
    ''' </summary>
    Public Function 基FD025F102(ByVal pPATH As String, _
                              ByVal pﾈﾝﾄﾞ As String, _
                              ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                              ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean


        Dim RS As OdbcDataReader = Nothing        ' nullは必ず
        Dim sql As String = ""
        Dim str As String = ""
        Dim ExistFlag As Boolean = False

        'SQLの作成///////////////////////////////////////////////////////////
        sql = "select "
        sql += " tb1.年度 As tb1_年度"
        sql += ",tb1.都道府県番号 As tb1_都道府県番号"
        sql += ",tb1.保険者番号 As tb1_保険者番号"
        sql += ",tb1.A041 As tb1_A041"
        sql += ",tb1.A042 As tb1_A042"
        sql += ",tb1.A047 As tb1_A047"
        sql += ",tb1.A048 As tb1_A048"
        sql += ",tb1.A044 As tb1_A044"
        sql += ",tb1.A045 As tb1_A045"
        sql += ",tb1.A049 As tb1_A049"
        sql += ",tb1.A050 As tb1_A050"
        sql += " from 様式24HF1 As tb1 "
        sql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & 数値項目値(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & 数値項目値(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        sql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F102 = False

        'ファイルオープン///////////////////////////////////////////////////////////
        '書込みデータ無の場合ファイルが作成されない
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim writer As New System.IO.StreamWriter(pPATH, True, enc)
        ExistFlag = True    'ファイルオープン

        Try
            OUTCNT = 0

            RS = DBC.ExecuteSql2(sql)

            If RS.HasRows Then
                Do Until RS.Read() = False

                    Dim tb1_年度 As Date = RS("tb1_年度")
                    Dim I_年度 As String = RS("tb1_年度")
                    Dim I_都道府県番号 As String = RS("tb1_都道府県番号")

                    Dim wk As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wk = "0" Then
                        wk = ""
                    End If
                    Dim I_保険者番号 As String = Val(CStr(If(wk <> "", wk, RS("tb1_保険者番号")))).ToString("000")

                    str = ""
                    str += """" & "5F105" & tb1_年度.ToString("yyyy").Substring(2, 2) & _
                                    Val(RS("tb1_都道府県番号")).ToString("00") & _
                                    I_保険者番号 & """"

                    ' Each line has thirteen fields:
                    ' key,0,A041,A042,0,A047,A048,0,A044,A045,0,A049,A050. The literal zeros sit
                    ' where 基FD025F101 puts its quoted text fields, so both layouts line up field
                    ' by field.
                    str += "," & 0

                    str += "," & RS("tb1_A041")
                    str += "," & RS("tb1_A042")

                    str += "," & 0
                    str += "," & RS("tb1_A047")
                    str += "," & RS("tb1_A048")

                    str += "," & 0
                    str += "," & RS("tb1_A044")
                    str += "," & RS("tb1_A045")

                    str += "," & 0
                    str += "," & RS("tb1_A049")

                    str += "," & RS("tb1_A050")

                    '２．書込み処理（ＣＳＶ編集処理）

                    writer.WriteLine(CNM_CUT(str))

                    OUTCNT += 1
                Loop
            End If
            writer.Close()
            ExistFlag = False
        Catch ex As System.Exception
            Throw New System.Exception("基FD025F102 " & ex.Message, ex)
        Finally
            If ExistFlag = True Then
                writer.Close()
            End If

            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Writes edited values from 入力WK back to the gINDX column group of 様式24HF1. 入力WK is indexed
    ''' (field, entry). Field 0 marks an entry as filled, and fields 1 to 12 hold values in the CSV
    ''' order. Fields 21 to 23 are the year and the two numbers, field 24 is compared with gINDX and
    ''' field 25 with "5F1". It returns False only when 入力WK is Nothing.
    ''' </summary>
    Public Function 基FD025F1入1(ByVal gINDX As Integer) As Boolean
        基FD025F1入1 = False
        Try
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim str As String = ""

            ' Entries are taken in order and the loop stops at the first one whose field 0 is
            ' Nothing or empty, so later entries are never read.
            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                '空白行が来たら終了
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim P_年度 As String = 入力WK(21, i)
                ' Field 21 needs at least eight characters in yyyyMMdd form, or Substring throws.
                ' For example, "20230401" becomes "2023/04/01" for the WHERE clause, while CONTL's
                ' NENDO is compared with the raw text.
                Dim 年度 As String = P_年度.Substring(0, 4) + "/" + P_年度.Substring(4, 2) + "/" + P_年度.Substring(6, 2)

                ' VB's And evaluates every operand. So ワーク参照2 runs for every entry, and fields 21
                ' to 23 pass through 数値項目値 even when the type or row does not match, and one
                ' non-numeric key aborts the whole call. An entry is updated only when CONTL's SEL
                ' value for it is 1.
                If 入力WK(25, i) = "5F1" And 入力WK(24, i) = gINDX And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目値(入力WK(21, i)) & " AND TCD = " & 数値項目値(入力WK(22, i)) & " AND HCD = " & 数値項目値(入力WK(23, i)), 0) = 1 Then

                    Dim com As String = ""
                    com = ""
                    str = ""
                    str += "UPDATE 様式24HF1"
                    str += "   SET "

                    ' com is empty only before the first assignment, so the SET list has no
                    ' leading comma. Text fields 1, 4, 7 and 10 are quoted with single quotes
                    ' doubled. An empty numeric field makes 数値項目値 throw, which stops the loop
                    ' after the UPDATEs for earlier entries have already been sent.
                    str += com & "A010" & (Val(gINDX)).ToString("00") & " = '" & Replace(入力WK(1, i), "'", "''") & "'"
                    com = ","
                    str += com & "A031" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(2, i))
                    com = ","
                    str += com & "A032" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(3, i))
                    com = ","
                    str += com & "A016" & (Val(gINDX)).ToString("00") & " = '" & Replace(入力WK(4, i), "'", "''") & "'"
                    com = ","
                    str += com & "A037" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(5, i))
                    com = ","
                    str += com & "A038" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(6, i))
                    com = ","
                    str += com & "A013" & (Val(gINDX)).ToString("00") & " = '" & Replace(入力WK(7, i), "'", "''") & "'"
                    com = ","
                    str += com & "A034" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(8, i))
                    com = ","
                    str += com & "A035" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(9, i))
                    com = ","
                    str += com & "A019" & (Val(gINDX)).ToString("00") & " = '" & Replace(入力WK(10, i), "'", "''") & "'"
                    com = ","
                    str += com & "A039" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(11, i))
                    com = ","
                    str += com & "A040" & (Val(gINDX)).ToString("00") & " = " & 数値項目値(入力WK(12, i))
                    com = ","

                    str += " WHERE "
                    str += "年度 = '" & Replace(年度, "'", "''") & "'"
                    str += " AND 都道府県番号 = " & 数値項目値(入力WK(22, i))
                    str += " AND 保険者番号 = " & 数値項目値(入力WK(23, i))
                    Dim RET As Integer = DBC.ExecuteSql5(str)
                End If

            Next

        Catch ex As System.Exception
            Throw New System.Exception("基FD025F1入1 " & ex.Message, ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes the columns that 基FD025F102 exports, for "5F1" entries whose row number is 5. It uses
    ''' only numeric fields 2, 3, 5, 6, 8, 9, 11 and 12, so text fields 1, 4, 7 and 10 are never
    ''' written. The scan, the date conversion and the evaluation of every condition work as in
    ''' 基FD025F1入1.
    ''' </summary>
    Public Function 基FD025F1入2() As Boolean
        基FD025F1入2 = False
        Try
            If 入力WK Is Nothing Then
                Return False
            End If

            Dim str As String = ""

            For i As Integer = 0 To 入力WK.GetLength(1) - 1

                '空白行が来たら終了
                If 入力WK(0, i) Is Nothing Then
                    Exit For
                ElseIf 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim P_年度 As String = 入力WK(21, i)
                Dim 年度 As String = P_年度.Substring(0, 4) + "/" + P_年度.Substring(4, 2) + "/" + P_年度.Substring(6, 2)
                Dim 都道府県番号 As String = 入力WK(22, i)
                Dim 保険者番号 As String = 入力WK(23, i)

                If 入力WK(25, i) = "5F1" And 入力WK(24, i) = 5 And ワーク参照2("CONTL", "SEL", "NENDO = " & 数値項目値(入力WK(21, i)) & " AND TCD = " & 数値項目値(入力WK(22, i)) & " AND HCD = " & 数値項目値(入力WK(23, i)), 0) = 1 Then

                    Dim com As String = ""
                    com = ""
                    str = ""
                    str += "UPDATE 様式24HF1"
                    str += "   SET "

                    str += com & "A041 = " & 数値項目値(入力WK(2, i))
                    com = ","
                    str += com & "A042 = " & 数値項目値(入力WK(3, i))
                    com = ","
                    str += com & "A047 = " & 数値項目値(入力WK(5, i))
                    com = ","
                    str += com & "A048 = " & 数値項目値(入力WK(6, i))
                    com = ","
                    str += com & "A044 = " & 数値項目値(入力WK(8, i))
                    com = ","
                    str += com & "A045 = " & 数値項目値(入力WK(9, i))
                    com = ","
                    str += com & "A049 = " & 数値項目値(入力WK(11, i))
                    com = ","
                    str += com & "A050 = " & 数値項目値(入力WK(12, i))
                    com = ","
                    ' 省令8条 is filled from CONTL's 算定省令 value for the same year, prefecture and
                    ' insurer, and is quoted with single quotes doubled. The year is passed here
                    ' as the raw field 21 text.
                    str += com & "省令8条 = '" & Replace(ワーク参照2("CONTL", "算定省令", "NENDO=" & 数値項目値(P_年度) & " AND TCD=" & 数値項目値(都道府県番号) & " AND HCD=" & 数値項目値(保険者番号), 0), "'", "''") & "'"
                    com = ","

                    str += " WHERE "
                    str += "年度 = '" & Replace(年度, "'", "''") & "'"
                    str += " AND 都道府県番号 = " & 数値項目値(入力WK(22, i))
                    str += " AND 保険者番号 = " & 数値項目値(入力WK(23, i))
                    Dim RET As Integer = DBC.ExecuteSql5(str)
                End If

            Next

        Catch ex As System.Exception
            Throw New System.Exception("基FD025F1入2 " & ex.Message, ex)
        End Try
        Return True
    End Function

End Class
