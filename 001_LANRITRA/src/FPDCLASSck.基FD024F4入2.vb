Imports System.IO
Imports System.Data.Odbc
Imports System.Text
Imports System.Globalization
Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes the 4F4 rows of 入力WK into the I-suffixed columns of 様式24HF04, 様式24HF042 and
    ''' 様式24HF043, like 基FD024F4入1 but with the sections fixed at 25 to 30 and every value passed
    ''' through SqlNumber_202. Section 25 goes to 様式24HF04, 26, 28 and 29 to 様式24HF042, and 27 and
    ''' 30 to 様式24HF043. Returns False only when 入力WK is Nothing; any other failure is rethrown with
    ''' the method name in front.
    ''' </summary>
    Public Function 基FD024F4入2() As Boolean

        Dim normal As Boolean = False

        Try
            ' Jumps straight to Exit_sb with normal still False, so the caller gets False rather
            ' than an exception.
            If 入力WK Is Nothing Then
                normal = False
                GoTo Exit_sb
            End If
            Dim SQL As String = ""
            ' Stops at the first row whose column 0 is Nothing or empty; rows after it are not
            ' read.
            For ROW As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, ROW) Is Nothing OrElse 入力WK(0, ROW) = "" Then
                    Exit For
                End If
                Dim nendo As String = 入力WK(21, ROW)
                ' Column 21 must hold at least eight characters in yyyyMMdd form, e.g. 20230401
                ' becomes 2023/04/01 for the 年度 match. A shorter key throws and ends the whole
                ' run, and rows already written stay written.
                Dim nendo2 As String = nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2)
                Dim tdf As String = 入力WK(22, ROW)
                Dim hcd As String = 入力WK(23, ROW)
                ' And does not short-circuit, so ワーク参照2 is called for every row read, whatever its
                ' form type or section. Column 24 is converted to a number in each comparison. The
                ' filter text uses columns 21 to 23 as they stand, unlike the WHERE clauses below,
                ' which use the reformatted year and pass the numbers through SqlNumber_202.
                If 入力WK(25, ROW) = "4F4" And
                    (入力WK(24, ROW) = 25 Or
                     入力WK(24, ROW) = 26 Or
                     入力WK(24, ROW) = 27 Or
                     入力WK(24, ROW) = 28 Or
                     入力WK(24, ROW) = 29 Or
                     入力WK(24, ROW) = 30) _
                   And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, ROW) & " AND TCD = " & 入力WK(22, ROW) & " AND HCD = " & 入力WK(23, ROW), 0) = 1 Then

                    Dim updateSql As String = ""
                    updateSql = ""
                    SQL = ""
                    SQL += "UPDATE 様式24HF04"
                    SQL += "   SET "
                    ' Each field is added only for its section. updateSql starts empty, so the
                    ' first SET item gets no leading comma and every later one does. Here columns
                    ' 2 to 14 of the row feed H091I to H100I in order.
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H091I = " & SqlNumber_202(入力WK(2, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H211I = " & SqlNumber_202(入力WK(3, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H092I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H093I = " & SqlNumber_202(入力WK(5, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H094I = " & SqlNumber_202(入力WK(6, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H212I = " & SqlNumber_202(入力WK(7, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H095I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H096I = " & SqlNumber_202(入力WK(9, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H097I = " & SqlNumber_202(入力WK(10, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H213I = " & SqlNumber_202(入力WK(11, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H098I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H099I = " & SqlNumber_202(入力WK(13, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 25 Then
                        SQL += updateSql & "H100I = " & SqlNumber_202(入力WK(14, ROW))
                        updateSql = ","
                    End If
                    ' 省令8条 is appended for every matching row, not only section 25, so this second
                    ' ワーク参照2 lookup also runs for sections 26 to 30, whose 様式24HF04 statement is
                    ' never executed. The result goes through CStr and has its single quotes
                    ' doubled before being quoted. For a section-25 row updateSql is already a
                    ' comma here; for other sections this would be the only SET item.
                    SQL += updateSql & "省令8条 = '" & CStr(ワーク参照2("CONTL", "算定省令", "NENDO=" & nendo & " AND TCD=" & tdf & " AND HCD=" & hcd, 0)).Replace("'", "''") & "'"
                    updateSql = ","
                    SQL += " WHERE "
                    SQL += "年度 = '" & nendo2.Replace("'", "''") & "'"
                    SQL += " AND 都道府県番号 = " & SqlNumber_202(入力WK(22, ROW))
                    SQL += " AND 保険者番号 = " & SqlNumber_202(入力WK(23, ROW))
                    ' Only section 25 writes to 様式24HF04.
                    If 入力WK(24, ROW) = 25 Then
                        DBC.ExecuteSql5(SQL)
                    End If
                    updateSql = ""
                    SQL = ""
                    SQL += "UPDATE 様式24HF042"
                    SQL += "   SET "
                    ' Columns 4, 8 and 12 feed a different field in each section. Section 26 sends
                    ' them to H112I, H115I and H118I, and section 29 to H152I, H155I and H158I.
                    ' Section 28 uses all of columns 2 to 14.
                    If 入力WK(24, ROW) = 26 Then
                        SQL += updateSql & "H112I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 26 Then
                        SQL += updateSql & "H115I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 26 Then
                        SQL += updateSql & "H118I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H131I = " & SqlNumber_202(入力WK(2, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H221I = " & SqlNumber_202(入力WK(3, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H132I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H133I = " & SqlNumber_202(入力WK(5, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H134I = " & SqlNumber_202(入力WK(6, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H222I = " & SqlNumber_202(入力WK(7, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H135I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H136I = " & SqlNumber_202(入力WK(9, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H137I = " & SqlNumber_202(入力WK(10, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H223I = " & SqlNumber_202(入力WK(11, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H138I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H139I = " & SqlNumber_202(入力WK(13, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 28 Then
                        SQL += updateSql & "H140I = " & SqlNumber_202(入力WK(14, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 29 Then
                        SQL += updateSql & "H152I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 29 Then
                        SQL += updateSql & "H155I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 29 Then
                        SQL += updateSql & "H158I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    ' For a section other than 26, 28 or 29 the SET list is still empty at this
                    ' point. That is why the guard below runs the statement only for those
                    ' sections.
                    SQL += " WHERE "
                    SQL += "年度 = '" & nendo2.Replace("'", "''") & "'"
                    SQL += " AND 都道府県番号 = " & SqlNumber_202(入力WK(22, ROW))
                    SQL += " AND 保険者番号 = " & SqlNumber_202(入力WK(23, ROW))
                    If 入力WK(24, ROW) = 26 Or 入力WK(24, ROW) = 28 Or 入力WK(24, ROW) = 29 Then
                        DBC.ExecuteSql5(SQL)
                    End If

                    updateSql = ""
                    SQL = ""
                    SQL += "UPDATE 様式24HF043"
                    SQL += "   SET "
                    ' Section 27 fills H172I, H175I and H178I, and section 30 fills H192I, H195I
                    ' and H198I, which are the fields 基FD024F418 exports. Both sections take their
                    ' values from columns 4, 8 and 12.
                    If 入力WK(24, ROW) = 27 Then
                        SQL += updateSql & "H172I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 27 Then
                        SQL += updateSql & "H175I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 27 Then
                        SQL += updateSql & "H178I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 30 Then
                        SQL += updateSql & "H192I = " & SqlNumber_202(入力WK(4, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 30 Then
                        SQL += updateSql & "H195I = " & SqlNumber_202(入力WK(8, ROW))
                        updateSql = ","
                    End If
                    If 入力WK(24, ROW) = 30 Then
                        SQL += updateSql & "H198I = " & SqlNumber_202(入力WK(12, ROW))
                        updateSql = ","
                    End If
                    SQL += " WHERE "
                    SQL += "年度 = '" & nendo2.Replace("'", "''") & "'"
                    SQL += " AND 都道府県番号 = " & SqlNumber_202(入力WK(22, ROW))
                    SQL += " AND 保険者番号 = " & SqlNumber_202(入力WK(23, ROW))
                    If 入力WK(24, ROW) = 27 Or 入力WK(24, ROW) = 30 Then
                        DBC.ExecuteSql5(SQL)
                    End If
                End If
            Next

        Catch ex As Exception
            ' A failure in any row, including a value rejected by SqlNumber_202, ends the loop
            ' here. This method does not undo statements already executed for earlier rows.
            Throw New Exception("基FD024F4入2 " & ex.Message, ex)
        End Try

        ' Reached only when the loop finishes without an exception.
        normal = True
Exit_sb:
        基FD024F4入2 = normal
    End Function
    ''' <summary>
    ''' Appends one Shift JIS CSV line to pPATH for each 様式24HF043 row that matches the given year,
    ''' prefecture and insurer. It counts the lines in the shared OUTCNT and adds them to CHKCNT. If
    ''' no line was written, the file at pPATH is deleted, even one that existed before the call,
    ''' because the writer opens it in append mode.
    ''' </summary>
    Public Function 基FD024F418(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                             ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim R_dr As OdbcDataReader = Nothing
        Dim chkWK As String = ""
        Dim WK As String = ""
        Dim writeFlg As Boolean = False
        chkWK = "select "
        chkWK &= " tb1.年度 As tb1_年度"
        chkWK &= ",tb1.都道府県番号 As tb1_都道府県番号"
        chkWK &= ",tb1.保険者番号 As tb1_保険者番号"
        chkWK &= ",tb1.H192I As tb1_H192I"
        chkWK &= ",tb1.H195I As tb1_H195I"
        chkWK &= ",tb1.H198I As tb1_H198I"
        chkWK &= " from 様式24HF043 As tb1 "
        ' pﾈﾝﾄﾞ goes inside quotes as given. The prefecture and insurer numbers go into the filter
        ' unquoted, so they must be numeric text.
        chkWK += "  where tb1.年度='" & pﾈﾝﾄﾞ & "'  " & " and  " & " tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "  " & " and  " & " tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        chkWK &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD024F418 = False
        'Shift JISで書き込む
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' The writer is created before the Try. An error opening the file therefore escapes
        ' unwrapped and skips the Finally block, including the OUTCNT and CHKCNT handling.
        Dim writer As StreamWriter = New StreamWriter(pPATH, True, enc)
        ' writeFlg stays True until the normal Close below. The Finally block closes the writer
        ' only while the flag is still True, so a normal run does not close it a second time.
        writeFlg = True
        Try

            ' Reset on each call so the delete-or-count decision in the Finally block covers only
            ' this call's lines.
            OUTCNT = 0

            R_dr = DBC.ExecuteSql2(chkWK)

            If R_dr.HasRows Then

                While R_dr.Read

                    ' tb1_年度 must convert to a Date. Only its year is used, as the last two
                    ' digits, e.g. 2023 gives 23.
                    Dim wﾈﾝﾄﾞDB As Date = R_dr.Item("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = R_dr.Item("tb1_年度")
                    Dim w都道府県 As String = R_dr.Item("tb1_都道府県番号")
                    ' Looks up the insurer's OLDHCD in 保険者マスタ; a result of "0" is treated the same
                    ' as no result.
                    Dim w保険者 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R_dr.Item("tb1_保険者番号"))
                    If w保険者 = "0" Then
                        w保険者 = ""
                    End If
                    ' Uses the OLDHCD when there is one, otherwise the table's insurer number,
                    ' padded to at least three digits: 12 becomes 012, while 1234 stays 1234.
                    Dim w保険者番号 As String = Val(If(w保険者 <> "", w保険者, R_dr.Item("tb1_保険者番号"))).ToString("000")

                    WK = ""
                    ' The first field is quoted and joins 4F430, the two-digit year, the two-digit
                    ' prefecture and the insurer number. For example, year 2023, prefecture 5 and
                    ' insurer 12 give "4F4302305012".
                    WK &= """" & "4F430" & wﾈﾝﾄﾞDB.ToString("yyyy").Substring(2, 2) & Val(R_dr.Item("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"

                    ' Twelve value fields follow. Only the fourth, eighth and twelfth come from
                    ' H192I, H195I and H198I; the rest are written as 0.
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & R_dr.Item("tb1_H192I")
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & R_dr.Item("tb1_H195I")
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & 0
                    WK &= "," & R_dr.Item("tb1_H198I")

                    writer.WriteLine(CNM_CUT(WK))

                    OUTCNT += 1

                End While

            End If

            writer.Close()
            writeFlg = False

        Catch ex As Exception
            Throw New Exception("基FD024F418 " & ex.Message, ex)
        Finally

            If writeFlg Then
                writer.Close()
            End If
            ' This also runs after an error. A failure before any line is written deletes the
            ' file, and a failure after some lines adds the partial count to CHKCNT.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If R_dr IsNot Nothing Then R_dr.Dispose()

        End Try
        基FD024F418 = True
    End Function

    ''' <summary>
    ''' Deletes rows from 様式24HF04. Each key comes from a CONTL row with column 106 equal to 1 and
    ''' column 43 equal to 0, and the loop stops at the first CONTL row with an empty column 0.
    ''' Returns True when it completes; failures are rethrown with the method name in front.
    ''' </summary>
    Public Function 基FD024F4削() As Boolean

        Dim normal As Boolean = False

        Try

            Dim SQL As String = ""
            For ROW As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ROW) = "" Then
                    Exit For
                End If
                If CONTL(106, ROW) = 1 And CONTL(43, ROW) = 0 Then
                    Dim nendo As String = CONTL(1, ROW)
                    ' Date.Parse turns the yyyyMMdd key into a Date. Assigning that Date to a
                    ' String formats it in the current culture's short date form, e.g. 20230401
                    ' gives 2023/04/01 under a Japanese culture, and the DELETE matches 年度 as that
                    ' text.
                    Dim nendo2 As String = Date.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2))

                    SQL = ""
                    SQL += "DELETE FROM 様式24HF04"
                    SQL += " WHERE "
                    SQL += "年度 = '" & nendo2 & "'"
                    ' CONTL columns 2 and 3 go into the statement unquoted, as they stand.
                    SQL += " AND 都道府県番号 = " & CONTL(2, ROW)
                    SQL += " AND 保険者番号 = " & CONTL(3, ROW)
                    DBC.ExecuteSql5(SQL)

                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD024F4削 " & ex.Message, ex)
        End Try

        normal = True
        基FD024F4削 = normal
    End Function
    ''' <summary>
    ''' Inserts a 様式24HF04 row for each CONTL row of the given prefecture that has column 106 equal
    ''' to 1, column 43 equal to 1 (the opposite of 基FD024F4削) and a passing Exist check. The row
    ''' holds gﾈﾝﾄﾞ, the prefecture and insurer numbers, and empty text in H01001 to H01004 and
    ''' 省令8条.
    ''' </summary>
    Public Function 基FD024F4前(ByVal gﾈﾝﾄﾞ As String,
                               ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim normal As Boolean = False

        Try

            Dim SQL As String = ""
            For ROW As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ROW) = "" Then
                    Exit For
                End If
                ' The prefecture argument is padded to two digits before the comparison, e.g. 5
                ' becomes 05. Because And does not short-circuit, Exist and Decimal.Parse of
                ' column 3 run for every CONTL row read. A non-numeric column 3 therefore throws
                ' even for another prefecture.
                If CONTL(2, ROW) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, ROW)), "様式24HF04", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, ROW)) _
                   And CONTL(106, ROW) = 1 And CONTL(43, ROW) = 1 Then
                    SQL = ""
                    SQL += "Insert Into 様式24HF04"
                    SQL += "  ("
                    SQL += "年度"
                    SQL += ",都道府県番号"
                    SQL += ",保険者番号"
                    SQL += ",H01001"
                    SQL += ",H01002"
                    SQL += ",H01003"
                    SQL += ",H01004"
                    SQL += ",省令8条"
                    SQL += ") Values  ("
                    ' A blank year inserts null. Otherwise gﾈﾝﾄﾞ is quoted as given, not
                    ' reformatted from a key the way 基FD024F4削 formats its year.
                    SQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    SQL += "," & CONTL(2, ROW)
                    SQL += "," & CONTL(3, ROW)
                    ' The four H010 columns follow the name pattern 基FD024F4入1 builds for gINDX 1
                    ' to 4, and they start as empty text.
                    SQL += ",''"
                    SQL += ",''"
                    SQL += ",''"
                    SQL += ",''"
                    SQL += ",''"
                    SQL += ")"
                    DBC.ExecuteSql5(SQL)
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD024F4前 " & ex.Message, ex)
        End Try

        normal = True
        基FD024F4前 = normal
    End Function

    ''' <summary>
    ''' Performs the same deletion as 基FD024F4削, with the same CONTL conditions and date formatting,
    ''' on 様式24HF042.
    ''' </summary>
    Public Function 基FD024F42削() As Boolean

        Dim normal As Boolean = False

        Try
            Dim SQL As String = ""
            For ROW As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ROW) = "" Then
                    Exit For
                End If
                If CONTL(106, ROW) = 1 And CONTL(43, ROW) = 0 Then
                    Dim nendo As String = CONTL(1, ROW)
                    Dim nendo2 As String = Date.Parse(nendo.Substring(0, 4) & "/" & nendo.Substring(4, 2) & "/" & nendo.Substring(6, 2))

                    SQL = ""
                    SQL += "DELETE FROM 様式24HF042"
                    SQL += " WHERE "
                    SQL += "年度 = '" & nendo2 & "'"
                    SQL += " AND 都道府県番号 = " & CONTL(2, ROW)
                    SQL += " AND 保険者番号 = " & CONTL(3, ROW)

                    DBC.ExecuteSql5(SQL)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD024F42削 " & ex.Message, ex)
        End Try

        normal = True
        基FD024F42削 = normal
    End Function

    ''' <summary>
    ''' Counterpart of 基FD024F4前 for 様式24HF042, using the same CONTL conditions and Exist check.
    ''' Only the year, prefecture and insurer columns are set.
    ''' </summary>
    Public Function 基FD024F42前(ByVal gﾈﾝﾄﾞ As String,
                               ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim normal As Boolean = False

        Try

            Dim SQL As String = ""
            For ROW As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, ROW) = "" Then
                    Exit For
                End If
                If CONTL(2, ROW) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, ROW)), "様式24HF042", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, ROW)) _
                   And CONTL(106, ROW) = 1 And CONTL(43, ROW) = 1 Then
                    SQL = ""
                    SQL += "Insert Into 様式24HF042"
                    SQL += "  ("
                    SQL += "年度"
                    SQL += ",都道府県番号"
                    SQL += ",保険者番号"
                    SQL += ") Values  ("
                    SQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    SQL += "," & CONTL(2, ROW)
                    SQL += "," & CONTL(3, ROW)
                    SQL += ")"
                    DBC.ExecuteSql5(SQL)
                End If
            Next

        Catch ex As Exception
            Throw New Exception("基FD024F42前 " & ex.Message, ex)
        End Try

        normal = True
        基FD024F42前 = normal
    End Function

    ''' <summary>
    ''' Turns a cell into numeric SQL text. Unlike 数値項目_201 it never quotes, and it rejects null,
    ''' empty or non-numeric input with a FormatException instead of mapping empty to 0.
    ''' </summary>
    Private Shared Function SqlNumber_202(ByVal value As String) As String
        Dim number As Decimal
        ' Surrounding spaces are trimmed first. Parsing uses invariant culture with Float style,
        ' so "1,000" is rejected while " 1e3 " is accepted.
        If value Is Nothing OrElse Not Decimal.TryParse(value.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
            Throw New FormatException("数値ではありません: " & value)
        End If
        ' The text is rebuilt from the parsed Decimal, so " 1e3 " becomes 1000, while 12.50 keeps
        ' its trailing zero because Decimal keeps its scale.
        Return number.ToString(CultureInfo.InvariantCulture)
    End Function
End Class
