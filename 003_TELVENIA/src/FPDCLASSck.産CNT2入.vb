' Reads and writes comma-separated Shift_JIS (code page 932) files of keyed records. 産CNT2入 loads
' records whose first field starts with "CTL02" into the shared array CONTLWK, adding rows after
' any already there, and 産CNT2出 writes such records from 保険者マスタ and 産様式選択表. 産FD0201 creates or
' truncates its file with "02001" records from 様式2S, and 産FD0202 appends "02002" records, so
' running 産FD0201 after 産FD0202 on one path would discard the 02002 lines. The writers share two
' counters: OUTCNT, which each call resets at its start, and CHKCNT, which adds up their line
' counts. An output file left empty is deleted.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

#Region "産CNT2"
    ''' <summary>
    ''' Returns False without reading when the file is missing, True when at least one CTL02 record
    ''' was stored, and False for a file with none. Other errors are rethrown wrapped with the
    ''' method name, including a record whose first field is shorter than five characters after
    ''' quote removal.
    ''' </summary>
    Public Function 産CNT2入(ByVal gFILE As String) As Boolean
        産CNT2入 = False
        Dim objCsvParser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            If Not System.IO.File.Exists(gFILE) Then
                産CNT2入 = False
                Exit Function
            End If

            Dim intKEY As Integer
            intKEY = -1
            Dim rCNT As Integer
            ' Holds the current record's fields padded to 500 entries, so the fixed indexes read
            ' below are defined even for short records; fields past the 500th are ignored.
            Dim tmp(500) As String

            Dim sjis As Encoding = System.Text.Encoding.GetEncoding(932)
            objCsvParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sjis)
            objCsvParser.TextFieldType = FieldType.Delimited
            objCsvParser.SetDelimiters(",")

            ' CONTLWK has 301 columns (first index 0 to 300) and one row per record in its second
            ' dimension, because ReDim Preserve can only resize the last dimension. On first use
            ' it gets a single row and rCNT is 0. Otherwise one row is added and rCNT points at
            ' it: with 3 existing rows the array grows to 4 and rCNT is 3.
            If CONTLWK Is Nothing Then
                ReDim CONTLWK(300, 0)
                rCNT = 0
            Else
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                rCNT = CONTLWK.GetLength(1) - 1
            End If

            While objCsvParser.EndOfData = False

                Dim objData As String() = objCsvParser.ReadFields

                ' Commas, apostrophes and semicolons are stripped from every field, so stored
                ' values never contain those characters.
                For i = 0 To 499
                    If i <= objData.Length - 1 Then
                        tmp(i) = objData(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        tmp(i) = ""
                    End If
                Next

                ' Only records keyed CTL02 are stored; every other line is read and skipped.
                If tmp(0).Replace("""", "").Substring(0, 5) = "CTL02" Then
                    ' intKEY counts stored records from 0, and row intKEY + rCNT is the target.
                    ' The first record reuses the row prepared above, and each later one adds a
                    ' row first. Continuing the example with rCNT 3, the first record goes to row
                    ' 3, and the second grows the array to 5 rows and goes to row 4.
                    intKEY = intKEY + 1
                    If intKEY > 0 Then
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                    End If
                    ' Every column of the row is set to "" so that no Nothing remains. Only column
                    ' 0 and columns 7 through 39 are filled next, so columns 1 to 6 and 40 onward
                    ' stay empty.
                    For i = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(i, intKEY + rCNT) = ""
                    Next
                    ' Field 0, the key, goes to column 0, and fields 1 to 33 map in order to
                    ' columns 7 to 39, each with trailing blanks and quote characters removed.
                    CONTLWK(0, intKEY + rCNT) = tmp(0).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(7, intKEY + rCNT) = tmp(1).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(8, intKEY + rCNT) = tmp(2).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(9, intKEY + rCNT) = tmp(3).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(10, intKEY + rCNT) = tmp(4).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(11, intKEY + rCNT) = tmp(5).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(12, intKEY + rCNT) = tmp(6).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(13, intKEY + rCNT) = tmp(7).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(14, intKEY + rCNT) = tmp(8).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(15, intKEY + rCNT) = tmp(9).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(16, intKEY + rCNT) = tmp(10).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(17, intKEY + rCNT) = tmp(11).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(18, intKEY + rCNT) = tmp(12).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(19, intKEY + rCNT) = tmp(13).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(20, intKEY + rCNT) = tmp(14).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(21, intKEY + rCNT) = tmp(15).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(22, intKEY + rCNT) = tmp(16).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(23, intKEY + rCNT) = tmp(17).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(24, intKEY + rCNT) = tmp(18).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(25, intKEY + rCNT) = tmp(19).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(26, intKEY + rCNT) = tmp(20).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(27, intKEY + rCNT) = tmp(21).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(28, intKEY + rCNT) = tmp(22).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(29, intKEY + rCNT) = tmp(23).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(30, intKEY + rCNT) = tmp(24).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(31, intKEY + rCNT) = tmp(25).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(32, intKEY + rCNT) = tmp(26).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(33, intKEY + rCNT) = tmp(27).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(34, intKEY + rCNT) = tmp(28).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(35, intKEY + rCNT) = tmp(29).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(36, intKEY + rCNT) = tmp(30).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(37, intKEY + rCNT) = tmp(31).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(38, intKEY + rCNT) = tmp(32).TrimEnd.Replace(ControlChars.Quote, "")
                    CONTLWK(39, intKEY + rCNT) = tmp(33).TrimEnd.Replace(ControlChars.Quote, "")
                End If

            End While

            objCsvParser.Close()

            If intKEY >= 0 Then
                産CNT2入 = True
            End If

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the method name.
            Throw New Exception("産CNT2入 " & ex.Message, ex)
        Finally
            ' Closes the parser on the exception path as well; on success it was already closed
            ' above.
            If objCsvParser IsNot Nothing Then
                objCsvParser.Close()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Appends one CTL02 record per matching row of 保険者マスタ. Each record holds the quoted key
    ''' followed by Y繰入金額, Y02 and Y07 from 産様式選択表, the layout that 産CNT2入 reads back into columns
    ''' 0, 7, 8 and 9. Returns True when the query and writes finish, even with no matching rows.
    ''' </summary>
    Public Function 産CNT2出(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OutLin As String = ""
        Dim CLOUTF As Boolean = False

        SQL = "select "
        SQL &= " tb1.OLDHCD As tb1_OLDHCD"
        SQL &= ",tb1.HCD As tb1_HCD"
        SQL &= ",tb1.TCD As tb1_TCD"
        SQL &= " from 保険者マスタ As tb1 "
        ' Val turns each code into a number before it enters the SQL: "13" gives 13, and text that
        ' does not start with digits gives 0.
        SQL &= "  where tb1.TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "    and   tb1.HCD=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        産CNT2出 = False

        Dim objEnc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the Try in append mode, so an error while opening is not
        ' wrapped and the Finally block does not run. Existing file contents are kept.
        Dim objFile2 As New System.IO.StreamWriter(pPATH, True, objEnc)
        ' CLOUTF marks the writer as open. It is cleared after the normal Close, so the Finally
        ' block closes the writer only on the error path.
        CLOUTF = True

        Try
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(SQL)

            If myReader.HasRows Then

                While myReader.Read

                    ' pﾈﾝﾄﾞ must convert to a Date; only its two-digit year is used in the key.
                    Dim wkYMD As Date = pﾈﾝﾄﾞ
                    ' A null or zero OLDHCD falls back to HCD; any other OLDHCD value is used
                    ' instead of HCD.
                    Dim wkHCD As String = If(Not IsDBNull(myReader("tb1_OLDHCD")),
                        If(Val(myReader("tb1_OLDHCD")) = 0, myReader("tb1_HCD"), myReader("tb1_OLDHCD")),
                        myReader("tb1_HCD"))

                    OutLin = ""
                    ' The key is "CTL02", the two-digit year, the prefecture padded to 2 digits
                    ' and the code padded to 3, all inside quotes. For TCD 3 and code 45, the part
                    ' after the year is "03045".
                    OutLin &= """" & "CTL02" & wkYMD.ToString("yy") & Val(myReader("tb1_TCD")).ToString("00") & Val(wkHCD).ToString("000") & """"

                    ' The lookups filter on the row's HCD, not on the code chosen for the key, and
                    ' apostrophes in the year literal are doubled for SQL.
                    OutLin &= "," & Refer2("産様式選択表", "Y繰入金額", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & myReader("tb1_HCD"))     '20170927修正
                    OutLin &= "," & Refer2("産様式選択表", "Y02", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & myReader("tb1_HCD"))     '20170927修正
                    OutLin &= "," & Refer2("産様式選択表", "Y07", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & myReader("tb1_HCD"))     '20170927修正


                    objFile2.WriteLine(CNM_CUT(OutLin))

                    ' OUTCNT counts the lines this call writes and decides in Finally whether the
                    ' file is deleted or the count is added to CHKCNT.
                    OUTCNT = OUTCNT + 1
                End While

            End If

            objFile2.Close()
            CLOUTF = False
            産CNT2出 = True

        Catch ex As Exception
            Throw New Exception("産CNT2出 " & ex.Message, ex)
        Finally
            If CLOUTF Then
                objFile2.Close()
            End If
            ' A zero count deletes the file only while it is empty. Lines that earlier calls
            ' wrote to the same path are kept. The count is reset before the query, so a failure
            ' before any write also deletes a file that is still empty.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
    End Function
#End Region

#Region "産FD0201"
    ''' <summary>
    ''' Creates or truncates pPATH and writes one "02001" record per 様式2S row for the given year,
    ''' prefecture and code. Returns True only when no exception escapes, because the assignment
    ''' after the Try is reached only then.
    ''' </summary>
    Public Function 産FD0201(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OutLin As String = ""
        Dim CLOUTF As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.S011 As tb1_S011"
        SQL &= ",tb1.S012 As tb1_S012"
        SQL &= ",tb1.S013 As tb1_S013"
        SQL &= ",tb1.S017 As tb1_S017"
        SQL &= ",tb1.S018 As tb1_S018"
        SQL &= ",tb1.S019 As tb1_S019"
        SQL &= ",tb1.S020 As tb1_S020"
        SQL &= " from 様式2S As tb1 "
        ' 年度 is compared as a quoted string with its apostrophes doubled, while the two codes go
        ' through Val as numbers.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        産FD0201 = False

        Dim objEnc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' False opens the file for overwrite, so anything left on this path from earlier runs is
        ' discarded.
        Dim objFile2 As New System.IO.StreamWriter(pPATH, False, objEnc)
        CLOUTF = True

        Try
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(SQL)

            If myReader.HasRows Then

                While myReader.Read

                    ' 年度 must convert to a Date; the key takes the last two digits of its
                    ' four-digit year.
                    Dim wkYMD As Date = myReader("tb1_年度")     '20170825修正
                    Dim wkNEN As String = myReader("tb1_年度")
                    Dim wkTOD As String = myReader("tb1_都道府県番号")
                    ' OLDHCD from 保険者マスタ replaces 保険者番号 unless the lookup gives "" or "0". The
                    ' result is then padded to three digits: OLDHCD "0" with 保険者番号 7 gives "007".
                    Dim wkHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If
                    wkHCD = If(wkHCD <> "", wkHCD, myReader("tb1_保険者番号"))
                    wkHCD = Val(wkHCD).ToString("000")

                    OutLin = ""
                    ' The key is "02001", the two-digit year, the prefecture padded to two digits
                    ' and the three-digit code, all quoted.
                    OutLin = OutLin & """" & "02001" & wkYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wkHCD & """"
                    ' Text fields are quoted even when empty, and a null or a single blank becomes
                    ' "".
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S011")) OrElse myReader("tb1_S011") = " ", "", myReader("tb1_S011")) & """"
                    ' S012 works differently: it is quoted only when non-null and non-empty, and
                    ' otherwise the field is left empty without quotes.
                    OutLin = OutLin & "," & If(Not IsDBNull(myReader("tb1_S012")) AndAlso myReader("tb1_S012").Length > 0, """" & myReader("tb1_S012") & """", "")
                    ' GetWareki2 splits S013 into three numeric fields for the "JJ", "MM" and "DD"
                    ' parts, each passed through Val. A null S013 writes 0 in all three.
                    OutLin = OutLin & "," & If(Not IsDBNull(myReader("tb1_S013")), Val(GetWareki2(myReader("tb1_S013"), "JJ")), 0)   '20170929修正
                    OutLin = OutLin & "," & If(Not IsDBNull(myReader("tb1_S013")), Val(GetWareki2(myReader("tb1_S013"), "MM")), 0)   '20170929修正
                    OutLin = OutLin & "," & If(Not IsDBNull(myReader("tb1_S013")), Val(GetWareki2(myReader("tb1_S013"), "DD")), 0)   '20170929修正
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S017")) OrElse myReader("tb1_S017") = " ", "", myReader("tb1_S017")) & """"
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S018")) OrElse myReader("tb1_S018") = " ", "", myReader("tb1_S018")) & """"
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S019")) OrElse myReader("tb1_S019") = " ", "", myReader("tb1_S019")) & """"
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S020")) OrElse myReader("tb1_S020") = " ", "", myReader("tb1_S020")) & """"

                    objFile2.WriteLine(CNM_CUT(OutLin))

                    OUTCNT = OUTCNT + 1
                End While

            End If

            objFile2.Close()
            CLOUTF = False

        Catch ex As Exception
            Throw New Exception("産FD0201 " & ex.Message, ex)
        Finally
            If CLOUTF Then
                objFile2.Close()
            End If
            ' The file was truncated on open, so a zero count always leaves it empty, and it is
            ' deleted without a size check. A failure after some lines were written keeps the
            ' partial file and still adds the count to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
        産FD0201 = True
    End Function
#End Region

#Region "産FD0202"
    ''' <summary>
    ''' Appends one "02002" record holding only S021 for each matching 様式2S row. Keys are built as
    ''' in 産FD0201. Returns True only when no exception escapes.
    ''' </summary>
    Public Function 産FD0202(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim myReader As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim OutLin As String = ""
        Dim CLOUTF As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.S021 As tb1_S021"
        SQL &= " from 様式2S As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        産FD0202 = False

        Dim objEnc As Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps the 02001 lines already in the file. If 産FD0201 deleted an empty file,
        ' this call creates it again.
        Dim objFile2 As New System.IO.StreamWriter(pPATH, True, objEnc)
        CLOUTF = True

        Try
            OUTCNT = 0

            myReader = DBC.ExecuteSql2(SQL)

            If myReader.HasRows Then

                While myReader.Read

                    Dim wkYMD As Date = myReader("tb1_年度")     '20170825修正
                    Dim wkNEN As String = myReader("tb1_年度")
                    Dim wkTOD As String = myReader("tb1_都道府県番号")
                    Dim wkHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & myReader("tb1_保険者番号"))
                    If wkHCD = "0" Then
                        wkHCD = ""
                    End If
                    wkHCD = If(wkHCD <> "", wkHCD, myReader("tb1_保険者番号"))
                    wkHCD = Val(wkHCD).ToString("000")

                    OutLin = ""
                    ' The key matches 産FD0201's except for the "02002" prefix, so both methods'
                    ' records for one insurer share the year, prefecture and code part.
                    OutLin = OutLin & """" & "02002" & wkYMD.ToString("yyyy").Substring(2, 2) & Val(myReader("tb1_都道府県番号")).ToString("00") & wkHCD & """"
                    OutLin = OutLin & ",""" & If(IsDBNull(myReader("tb1_S021")) OrElse myReader("tb1_S021") = " ", "", myReader("tb1_S021")) & """"

                    objFile2.WriteLine(CNM_CUT(OutLin))

                    OUTCNT = OUTCNT + 1
                End While

            End If

            objFile2.Close()
            CLOUTF = False

        Catch ex As Exception
            Throw New Exception("産FD0202 " & ex.Message, ex)
        Finally
            If CLOUTF Then
                objFile2.Close()
            End If
            ' Unlike in 産FD0201, the file is deleted only while it is still empty, so a zero count
            ' here never removes 02001 lines already written.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
        産FD0202 = True
    End Function
#End Region


End Class
