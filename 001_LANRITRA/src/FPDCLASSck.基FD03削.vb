' Maintains the 様式3H table for the records in the CONTL grid, where each column is one insurer
' record, and exports the table to a file. 基FD03削 deletes a year's row for flagged records whose
' row 11 is 0. 基FD03前 inserts a blank default row for flagged records of one prefecture whose row
' 11 is 1. 基FD03国 reads the joined rows back into a Shift_JIS comma-separated file. All three read
' CONTL columns in order, and all SQL goes through DBC. Option Strict Off is required, because the
' code relies on implicit string, date and number conversions.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Returns True once the scan finishes; any failure is rethrown with the method name prefixed
    ''' to the message, so False is never returned.
    ''' </summary>
    Public Function 基FD03削() As Boolean
        基FD03削 = False

        Try
            Dim sRecStr As String = ""
            Dim KEEPHCD As Integer = 0
            Dim i As Integer
            ' The scan stops at the first column whose row 0 is empty, so records after a gap are
            ' never processed.
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' Row 106 must be 1 and row 11 must be 0; 基FD03前 tests row 106 the same way but
                ' needs row 11 to be 1, so the two methods act on different records.
                If CONTL(106, i) = 1 And CONTL(11, i) = 0 Then
                    Dim KOKUseiHCD As String = CONTL(1, i)
                    Dim gﾈﾝﾄﾞ As String
                    ' Row 1 must begin with eight digits in yyyyMMdd order. For example,
                    ' "20230401" parses to 2023/04/01, which is then implicitly turned back into a
                    ' string in the current culture's format, so the WHERE matches only if 年度 is
                    ' stored in that same text form. A shorter value throws and aborts the whole
                    ' scan.
                    gﾈﾝﾄﾞ = DateTime.Parse(KOKUseiHCD.Substring(0, 4) & "/" & KOKUseiHCD.Substring(4, 2) & "/" & KOKUseiHCD.Substring(6, 2))
                    sRecStr = ""
                    '追加内容
                    sRecStr = sRecStr & "DELETE FROM 様式3H"
                    sRecStr = sRecStr & " WHERE "
                    sRecStr = sRecStr & "年度 = '" & gﾈﾝﾄﾞ & "'"
                    ' Prefecture and insurer numbers are appended unquoted, so CONTL rows 2 and 3
                    ' must hold numeric text.
                    sRecStr = sRecStr & " AND 都道府県番号 = " & CONTL(2, i)
                    sRecStr = sRecStr & " AND 保険者番号 = " & CONTL(3, i)

                    KEEPHCD = DBC.ExecuteSql5(sRecStr)
                End If
            Next
            基FD03削 = True

        Catch ex As Exception
            Throw New Exception("基FD03削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a placeholder 様式3H row for year gﾈﾝﾄﾞ for each matching record of the given
    ''' prefecture; returns True on completion and rethrows failures with the method name prefixed.
    ''' </summary>
    Public Function 基FD03前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD03前 = False

        Try
            Dim sRecStr As String = ""
            Dim KEEPHCD As Integer = 0

            Dim i As Integer
            For i = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' The prefecture argument is normalised with Val and two-digit padding, so "5" and
                ' "05" both become "05", and this is compared with row 2 as text. The insert
                ' happens only when Exist returns True for this insurer, year and prefecture and
                ' rows 106 and 11 are both 1. VB's And does not short-circuit, so Exist queries
                ' the database for every record, and Decimal.Parse throws if row 3 is not numeric.
                If CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, i)), "様式3H", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & CONTL(2, i)) And CONTL(106, i) = 1 And CONTL(11, i) = 1 Then
                    sRecStr = ""
                    '追加内容
                    sRecStr = sRecStr & "Insert Into 様式3H"
                    sRecStr = sRecStr & "  ("
                    sRecStr = sRecStr & "年度"
                    sRecStr = sRecStr & ",都道府県番号"
                    sRecStr = sRecStr & ",保険者番号"
                    sRecStr = sRecStr & ",H011"
                    sRecStr = sRecStr & ",H012A"
                    sRecStr = sRecStr & ",H013"
                    sRecStr = sRecStr & ",H016"
                    sRecStr = sRecStr & ",H017"
                    sRecStr = sRecStr & ",H018"
                    sRecStr = sRecStr & ",H019"
                    sRecStr = sRecStr & ",H020"
                    sRecStr = sRecStr & ",H021"
                    sRecStr = sRecStr & ",H031"
                    sRecStr = sRecStr & ",H034"
                    sRecStr = sRecStr & ",H035"
                    sRecStr = sRecStr & ",H036"
                    sRecStr = sRecStr & ",H037"
                    sRecStr = sRecStr & ",省令8条"
                    sRecStr = sRecStr & ") Values  ("
                    '最初だけ
                    sRecStr = sRecStr & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    sRecStr = sRecStr & "," & CONTL(2, i)
                    sRecStr = sRecStr & "," & CONTL(3, i)
                    ' Text columns default to empty strings, H013 and H031 to null, and H034 to
                    ' H037 to 0; the export turns these into empty fields, 00 date parts and
                    ' zeros.
                    sRecStr = sRecStr & ",''" 'H011
                    sRecStr = sRecStr & ",''" 'H012A
                    sRecStr = sRecStr & ",null" 'H013
                    sRecStr = sRecStr & ",''" 'H016
                    sRecStr = sRecStr & ",''" 'H017
                    sRecStr = sRecStr & ",''" 'H018
                    sRecStr = sRecStr & ",''" 'H019
                    sRecStr = sRecStr & ",''" 'H020
                    sRecStr = sRecStr & ",''" 'H021
                    sRecStr = sRecStr & ",null" 'H031
                    sRecStr = sRecStr & ",0" 'H034
                    sRecStr = sRecStr & ",0" 'H035
                    sRecStr = sRecStr & ",0" 'H036
                    sRecStr = sRecStr & ",0" 'H037
                    sRecStr = sRecStr & ",''" '省令8条
                    sRecStr = sRecStr & ")"
                    KEEPHCD = DBC.ExecuteSql5(sRecStr)
                End If
            Next
            基FD03前 = True

        Catch ex As Exception
            Throw New Exception("基FD03前 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes one line per selected 様式3H row to pPATH, overwriting the file; returns True on
    ''' success, rethrows failures with the method name prefixed, and deletes the file when nothing
    ''' was written.
    ''' </summary>
    Public Function 基FD03国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OUTrec As OdbcDataReader = Nothing
        Dim gSQLstr As String = ""
        Dim gOUTrec As String = ""
        Dim fileOpen As Boolean = False

        gSQLstr = ""
        gSQLstr = gSQLstr & "select "
        gSQLstr = gSQLstr & " tb1.年度 As tb1_年度"
        gSQLstr = gSQLstr & ",tb1.都道府県番号 As tb1_都道府県番号"
        gSQLstr = gSQLstr & ",tb1.保険者番号 As tb1_保険者番号"
        gSQLstr = gSQLstr & ",tb1.H011 As tb1_H011"
        gSQLstr = gSQLstr & ",tb1.H012A As tb1_H012A"
        gSQLstr = gSQLstr & ",tb1.H013 As tb1_H013"
        gSQLstr = gSQLstr & ",tb1.H017 As tb1_H017"
        gSQLstr = gSQLstr & ",tb1.H018 As tb1_H018"
        gSQLstr = gSQLstr & ",tb1.H019 As tb1_H019"
        gSQLstr = gSQLstr & ",tb1.H020 As tb1_H020"
        gSQLstr = gSQLstr & ",tb1.H021 As tb1_H021"
        gSQLstr = gSQLstr & ",tb1.H031 As tb1_H031"
        gSQLstr = gSQLstr & ",tb1.H034 As tb1_H034"
        gSQLstr = gSQLstr & ",tb1.H035 As tb1_H035"
        gSQLstr = gSQLstr & ",tb1.H036 As tb1_H036"
        gSQLstr = gSQLstr & ",tb1.H037 As tb1_H037"
        gSQLstr = gSQLstr & " from 様式3H As tb1 "

        ' The join matches on year and insurer number only. A row is exported only when DIV is
        ' 'K', 集計SEL01 is 1, the year and prefecture match the arguments, and the insurer number
        ' is not 0.
        gSQLstr = gSQLstr & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        gSQLstr = gSQLstr & "  where " & " DIV='K'" & "   and  " & " tb2.集計SEL01=1" & "   and  " & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & "   and  " & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and  " & " tb1.保険者番号<>0 "

        gSQLstr = gSQLstr & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD03国 = False

        ' Code page 932 is Shift_JIS. The writer is opened before Try, so a bad path throws
        ' without the wrapped message and without the cleanup below.
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, False, sjisEnc)
        fileOpen = True

        Try
            OUTCNT = 0
            OUTrec = DBC.ExecuteSql2(gSQLstr)
            If OUTrec.HasRows = True Then
                Do While OUTrec.Read
                    ' pﾈﾝﾄﾞ must convert implicitly to a date; its two-digit year is the first
                    ' field, so "2023/04/01" gives "23".
                    Dim nen As Date = pﾈﾝﾄﾞ
                    ' The master's OLDHCD replaces the insurer number when present. A "0" or empty
                    ' value falls back to 保険者番号, and the result is padded to three digits, so 7
                    ' gives "007".
                    Dim gHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OUTrec("tb1_保険者番号"))
                    If gHCD = "0" Then gHCD = ""
                    gHCD = If(gHCD <> "", gHCD, OUTrec("tb1_保険者番号"))
                    gOUTrec = ""
                    '依頼元
                    gOUTrec = gOUTrec & Val(nen.ToString("yy")).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(OUTrec("tb1_都道府県番号")).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(gHCD).ToString("000")
                    ' Non-empty text fields are wrapped in double quotes; empty ones give an empty
                    ' field.
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H011") <> "", """" & OUTrec("tb1_H011") & """", "")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H012A") <> "", """" & OUTrec("tb1_H012A") & """", "")
                    ' Each date column becomes three two-digit fields: the value GetWareki2
                    ' returns for "JJ", then the month, then the day. A null date gives 00,00,00.
                    ' H016 is neither selected nor written.
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H013")) = False, GetWareki2(OUTrec("tb1_H013"), "JJ"), 0)).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H013")) = False, DateTime.Parse(OUTrec("tb1_H013")).ToString("MM"), 0)).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H013")) = False, DateTime.Parse(OUTrec("tb1_H013")).ToString("dd"), 0)).ToString("00")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H017") <> "", """" & OUTrec("tb1_H017") & """", "")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H018") <> "", """" & OUTrec("tb1_H018") & """", "")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H019") <> "", """" & OUTrec("tb1_H019") & """", "")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H020") <> "", """" & OUTrec("tb1_H020") & """", "")
                    gOUTrec = gOUTrec & "," & If(OUTrec("tb1_H021") <> "", """" & OUTrec("tb1_H021") & """", "")
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H031")) = False, GetWareki2(OUTrec("tb1_H031"), "JJ"), 0)).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H031")) = False, DateTime.Parse(OUTrec("tb1_H031")).ToString("MM"), 0)).ToString("00")
                    gOUTrec = gOUTrec & "," & Val(If(IsDBNull(OUTrec("tb1_H031")) = False, DateTime.Parse(OUTrec("tb1_H031")).ToString("dd"), 0)).ToString("00")
                    ' H034 to H037 pass through Val with no padding, so the 0 default prints as 0.
                    gOUTrec = gOUTrec & "," & Val(OUTrec("tb1_H034"))
                    gOUTrec = gOUTrec & "," & Val(OUTrec("tb1_H035"))
                    gOUTrec = gOUTrec & "," & Val(OUTrec("tb1_H036"))
                    gOUTrec = gOUTrec & "," & Val(OUTrec("tb1_H037"))


                    ' CNM_CUT processes the whole line before it is written; OUTCNT counts the
                    ' lines written.
                    sw.WriteLine(CNM_CUT(gOUTrec))
                    OUTCNT = OUTCNT + 1


                Loop
            End If
            ' Closing here flushes the file before success is reported, and clearing fileOpen
            ' keeps Finally from closing it twice.
            sw.Close() : fileOpen = False
            基FD03国 = True
        Catch ex As Exception
            Throw New Exception("基FD03国 " & ex.Message, ex)
        Finally
            If fileOpen = True Then sw.Close()
            ' This runs on success and on failure. If no line was written, the new file is
            ' deleted; otherwise this call's count is added to the running CHKCNT total.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If OUTrec IsNot Nothing Then OUTrec.Dispose()
        End Try
    End Function
End Class
