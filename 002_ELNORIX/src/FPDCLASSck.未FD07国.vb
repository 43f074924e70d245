' Exports insurer-level and total rows for one year and prefecture number from three tables into
' Shift_JIS comma-separated files, and loads such a file back into the shared 繰入金額WK array. The
' three export methods follow one pattern. Each builds a query, appends one line per row to the
' file at pPATH, and counts the lines in the shared OUTCNT. Then, in Finally, it either deletes
' the file when nothing was written or adds the count to the shared CHKCNT. OUTCNT is reset at the
' start of each export, so it reflects only the latest call, while CHKCNT accumulates across
' calls. 未001国WKIN grows 繰入金額WK by one column per record and keeps columns loaded by earlier
' calls.
Option Strict Off

Imports Microsoft.VisualBasic

Imports System.Data.SqlClient
Imports System.Data.Odbc

Imports System.IO.Directory
Imports System.IO.Path
Imports System.Math
Imports System.IO
Imports System.Text
Imports System.Web.HttpContext

Imports ELNORIX.ClsComFunc
Imports ELNORIX.ClsCalculate
Imports ELNORIX.ClsReportClass

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per 様式7M row whose insurer is flagged in 県集計保険者 (DIV 'M' and 集計SEL01 = 1)
    ''' for the given year and prefecture. It returns True whenever it returns normally, because any
    ''' failure is rethrown with the method name prefixed to the message.
    ''' </summary>
    Public Function 未FD07国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim OdrReader As OdbcDataReader = Nothing
        Dim SqlStr As String = ""
        Dim wOUT As String = ""
        Dim wFileCheck As Boolean = False
        '
        SqlStr = "SELECT "
        SqlStr &= " tb1.年度 As tb1_年度"
        SqlStr &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlStr &= ",tb1.保険者番号 As tb1_保険者番号"
        SqlStr &= ",tb1.M011 As tb1_M011"
        SqlStr &= ",tb1.M012 As tb1_M012"
        SqlStr &= ",tb1.M013 As tb1_M013"
        SqlStr &= ",tb1.M017 As tb1_M017"
        SqlStr &= ",tb1.M018 As tb1_M018"
        SqlStr &= ",tb1.M019 As tb1_M019"
        SqlStr &= ",tb1.M020 As tb1_M020"
        SqlStr &= ",tb1.M021 As tb1_M021"
        SqlStr &= ",tb1.M031 As tb1_M031"
        SqlStr &= ",tb1.M034 As tb1_M034"
        SqlStr &= ",tb1.M035 As tb1_M035"
        SqlStr &= ",tb1.M036 As tb1_M036"
        SqlStr &= ",tb1.M037 As tb1_M037"
        SqlStr &= " FROM 様式7M       As tb1 "
        SqlStr &= "     ,県集計保険者 As tb2 "
        SqlStr &= "  WHERE tb1.年度=tb2.NENDO AND tb1.保険者番号=tb2.HCD AND tb2.DIV='M' AND tb2.集計SEL01=1"
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture goes
        ' through Val, so "13" filters on 13 and a non-numeric value such as "ab" filters on 0.
        SqlStr &= " AND tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SqlStr &= " AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        ' Rows with insurer number 0 are excluded here; 未FD繰計国 selects exactly those rows from its
        ' own table.
        SqlStr &= " AND tb1.保険者番号<>0"
        SqlStr &= " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        未FD07国 = False

        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        ' Append mode (second argument True) means repeated calls with the same path add to one
        ' file. The writer is created before the Try, so a failure to open it is not wrapped with
        ' the method name.
        Dim objStreamWriter As New StreamWriter(pPATH, True, sjisEnc)
        ' Stays True until the normal-path Close below, so Finally closes the writer only when the
        ' Try body was left early.
        wFileCheck = True

        Try
            ' Reset per call; the Finally block reads it to choose between deleting the file and
            ' adding to CHKCNT.
            OUTCNT = 0

            OdrReader = DBC.ExecuteSql2(SqlStr)

            If OdrReader.HasRows = True Then
                While OdrReader.Read = True
                    ' With Option Strict Off the year column is converted implicitly to Date, so a
                    ' value that cannot be read as a date makes the row throw.
                    Dim wRecYMD As Date = OdrReader.Item("tb1_年度")
                    Dim wRecNen As String = OdrReader.Item("tb1_年度")
                    Dim wRecTod As String = OdrReader.Item("tb1_都道府県番号")

                    Dim wRecHC As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdrReader.Item("tb1_保険者番号"))
                    If wRecHC = "0" Then
                        wRecHC = ""
                    End If
                    ' The output code prefers the OLDHCD found in 保険者マスタ; an empty or "0" result
                    ' falls back to the row's own insurer number.
                    Dim wHCD As String = If(wRecHC = "", OdrReader.Item("tb1_保険者番号"), wRecHC)

                    wOUT = ""

                    ' Two-digit year: a year value converting to 2023-04-01 gives "23" from "yy",
                    ' then Val 23, formatted "23".
                    wOUT &= Val(wRecYMD.ToString("yy")).ToString("00") '年度
                    wOUT &= "," & Val(OdrReader.Item("tb1_都道府県番号")).ToString("00")
                    ' Zero-padded to three digits, e.g. 7 becomes "007"; a code with no leading
                    ' digits becomes "000".
                    wOUT &= "," & Val(wHCD).ToString("000")
                    ' Text fields are wrapped in double quotes only when non-empty, so an empty
                    ' value leaves two adjacent commas.
                    wOUT &= "," & If(OdrReader.Item("tb1_M011") <> "", """" & OdrReader.Item("tb1_M011") & """", "")
                    wOUT &= "," & If(OdrReader.Item("tb1_M012") <> "", """" & OdrReader.Item("tb1_M012") & """", "")
                    ' Each date is split into three two-digit fields: the GetWareki2 "JJ" value,
                    ' the month and the day. A null date becomes "00,00,00", and month 4 becomes
                    ' "04".
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M013")), GetWareki2(OdrReader.Item("tb1_M013"), "JJ"), 0)).ToString("00")
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M013")), Date.Parse(OdrReader.Item("tb1_M013")).ToString("MM"), 0)).ToString("00")
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M013")), Date.Parse(OdrReader.Item("tb1_M013")).ToString("dd"), 0)).ToString("00")
                    wOUT &= "," & If(OdrReader.Item("tb1_M017") <> "", """" & OdrReader.Item("tb1_M017") & """", "")
                    wOUT &= "," & If(OdrReader.Item("tb1_M018") <> "", """" & OdrReader.Item("tb1_M018") & """", "")
                    wOUT &= "," & If(OdrReader.Item("tb1_M019") <> "", """" & OdrReader.Item("tb1_M019") & """", "")
                    wOUT &= "," & If(OdrReader.Item("tb1_M020") <> "", """" & OdrReader.Item("tb1_M020") & """", "")
                    wOUT &= "," & If(OdrReader.Item("tb1_M021") <> "", """" & OdrReader.Item("tb1_M021") & """", "")
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M031")), GetWareki2(OdrReader.Item("tb1_M031"), "JJ"), 0)).ToString("00")
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M031")), Date.Parse(OdrReader.Item("tb1_M031")).ToString("MM"), 0)).ToString("00")
                    wOUT &= "," & Val(If(Not IsDBNull(OdrReader.Item("tb1_M031")), Date.Parse(OdrReader.Item("tb1_M031")).ToString("dd"), 0)).ToString("00")
                    ' Numeric fields pass through Val, so they are written unquoted and unpadded.
                    wOUT &= "," & Val(OdrReader.Item("tb1_M034"))
                    wOUT &= "," & Val(OdrReader.Item("tb1_M035"))
                    wOUT &= "," & Val(OdrReader.Item("tb1_M036"))
                    wOUT &= "," & Val(OdrReader.Item("tb1_M037"))

                    ' CNM_CUT is applied to the whole assembled line before it is written.
                    objStreamWriter.WriteLine(CNM_CUT(wOUT))

                    OUTCNT += 1
                End While
            End If
            ' Closing here flushes the buffered text before the Finally block checks for and
            ' possibly deletes the file.
            objStreamWriter.Close()
            wFileCheck = False
        Catch ex As Exception
            Throw New Exception("未FD07国 " & ex.Message, ex)
        Finally
            ' The writer has to be closed before File.Delete below, since an open handle keeps the
            ' file locked.
            If wFileCheck = True Then
                objStreamWriter.Close()
            End If
            ' The file is deleted whenever this call wrote no line, even if append mode kept lines
            ' from an earlier call to the same path. Otherwise OUTCNT is added to CHKCNT,
            ' including a partial count left by a failure partway through.
            If (OUTCNT = 0) And (System.IO.File.Exists(pPATH) = True) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT '国保保険者は国保連用件数に加算しちゃいます
            End If

            If OdrReader IsNot Nothing Then
                OdrReader.Dispose()
            End If

        End Try

        未FD07国 = True

    End Function

    ''' <summary>
    ''' Same export pattern as 未FD07国, but reads 繰入金額表 alone with no insurer filter table, and adds
    ''' the insurer name from 保険者マスタ as a quoted field.
    ''' </summary>
    Public Function 未FD繰国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OdrReader As OdbcDataReader = Nothing
        Dim SqlStr As String = ""
        Dim wOUT As String = ""
        Dim wFileCheck As Boolean = False
        '
        SqlStr = "SELECT "
        SqlStr &= " tb1.年度 As tb1_年度"
        SqlStr &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlStr &= ",tb1.保険者番号 As tb1_保険者番号"
        SqlStr &= ",tb1.M023 As tb1_M023"
        SqlStr &= ",tb1.M024 As tb1_M024"
        SqlStr &= ",tb1.M025 As tb1_M025"
        SqlStr &= ",tb1.M026 As tb1_M026"
        SqlStr &= ",tb1.M027 As tb1_M027"
        SqlStr &= ",tb1.M028 As tb1_M028"
        SqlStr &= ",tb1.M029 As tb1_M029"
        SqlStr &= ",tb1.M030 As tb1_M030"
        SqlStr &= ",tb1.M031 As tb1_M031"
        SqlStr &= ",tb1.M032 As tb1_M032"
        SqlStr &= ",tb1.M033 As tb1_M033"
        SqlStr &= ",tb1.M034 As tb1_M034"
        SqlStr &= ",tb1.M035 As tb1_M035"
        SqlStr &= ",tb1.M036 As tb1_M036"
        SqlStr &= " FROM 繰入金額表   As tb1 "
        ' Same escaping as above: quotes doubled in the year, Val on the prefecture.
        SqlStr &= "  WHERE tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SqlStr &= " AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SqlStr &= " AND tb1.保険者番号<>0"
        SqlStr &= " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        未FD繰国 = False

        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim objStreamWriter As New StreamWriter(pPATH, True, sjisEnc)
        wFileCheck = True

        Try
            OUTCNT = 0

            OdrReader = DBC.ExecuteSql2(SqlStr)

            If OdrReader.HasRows = True Then
                While OdrReader.Read = True
                    Dim wRecYMD As Date = OdrReader.Item("tb1_年度")
                    Dim wRecNen As String = OdrReader.Item("tb1_年度")
                    Dim wRecTod As String = OdrReader.Item("tb1_都道府県番号")

                    ' Same OLDHCD preference and "0" fallback as in 未FD07国.
                    Dim wRecHC As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdrReader.Item("tb1_保険者番号"))
                    If wRecHC = "0" Then
                        wRecHC = ""
                    End If

                    Dim wHCD As String = If(wRecHC = "", OdrReader.Item("tb1_保険者番号"), wRecHC)

                    ' Padded once here, so the code is written already in "000" form.
                    wHCD = Val(wHCD).ToString("000")

                    ' The name is looked up by the row's current insurer number, not by the OLDHCD
                    ' used for the code.
                    Dim wHNM As String = Refer("保険者マスタ", "HNM", "HCD=" & OdrReader.Item("tb1_保険者番号"))

                    wOUT = ""

                    ' Last two digits of the four-digit year, which matches "yy" formatting: 2023
                    ' gives "23".
                    wOUT &= wRecYMD.ToString("yyyy").Substring(2, 2) '対象年度
                    wOUT &= "," & Val(OdrReader.Item("tb1_都道府県番号")).ToString("00")
                    wOUT &= "," & wHCD
                    wOUT &= "," & """" & wHNM & """"
                    ' Amount columns are written exactly as the reader returns them, without Val,
                    ' quoting or padding.
                    wOUT &= "," & OdrReader.Item("tb1_M023")
                    wOUT &= "," & OdrReader.Item("tb1_M024")
                    wOUT &= "," & OdrReader.Item("tb1_M025")
                    wOUT &= "," & OdrReader.Item("tb1_M026")
                    wOUT &= "," & OdrReader.Item("tb1_M027")
                    wOUT &= "," & OdrReader.Item("tb1_M028")
                    wOUT &= "," & OdrReader.Item("tb1_M029")
                    wOUT &= "," & OdrReader.Item("tb1_M030")
                    wOUT &= "," & OdrReader.Item("tb1_M031")
                    wOUT &= "," & OdrReader.Item("tb1_M032")
                    wOUT &= "," & OdrReader.Item("tb1_M033")
                    wOUT &= "," & OdrReader.Item("tb1_M034")
                    wOUT &= "," & OdrReader.Item("tb1_M035")
                    wOUT &= "," & OdrReader.Item("tb1_M036")

                    objStreamWriter.WriteLine(CNM_CUT(wOUT))

                    OUTCNT += 1
                End While
            End If
            objStreamWriter.Close()
            wFileCheck = False
        Catch ex As Exception
            Throw New Exception("未FD繰国 " & ex.Message, ex)
        Finally
            If wFileCheck = True Then
                objStreamWriter.Close()
            End If
            If (OUTCNT = 0) And (System.IO.File.Exists(pPATH) = True) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT '国保保険者は国保連用件数に加算しちゃいます
            End If

            If OdrReader IsNot Nothing Then
                OdrReader.Dispose()
            End If

        End Try

        未FD繰国 = True

    End Function
    ''' <summary>
    ''' Writes the prefecture-total rows, those with insurer number 0 in 繰入金額計, using the same file
    ''' pattern. No master lookups are made.
    ''' </summary>
    Public Function 未FD繰計国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim OdrReader As OdbcDataReader = Nothing
        Dim SqlStr As String = ""
        Dim wOUT As String = ""
        Dim wFileCheck As Boolean = False
        '
        SqlStr = "SELECT "
        SqlStr &= " tb1.年度 As tb1_年度"
        SqlStr &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SqlStr &= ",tb1.M123 As tb1_M123"
        SqlStr &= ",tb1.M124 As tb1_M124"
        SqlStr &= ",tb1.M125 As tb1_M125"
        SqlStr &= ",tb1.M126 As tb1_M126"
        SqlStr &= ",tb1.M127 As tb1_M127"
        SqlStr &= ",tb1.M128 As tb1_M128"
        SqlStr &= ",tb1.M129 As tb1_M129"
        SqlStr &= ",tb1.M130 As tb1_M130"
        SqlStr &= ",tb1.M131 As tb1_M131"
        SqlStr &= ",tb1.M132 As tb1_M132"
        SqlStr &= ",tb1.M133 As tb1_M133"
        SqlStr &= ",tb1.M134 As tb1_M134"
        SqlStr &= ",tb1.M135 As tb1_M135"
        SqlStr &= ",tb1.M136 As tb1_M136"

        SqlStr &= " FROM 繰入金額計   As tb1 "
        SqlStr &= "  WHERE tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SqlStr &= " AND tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        SqlStr &= " AND tb1.保険者番号=0"
        SqlStr &= " ORDER BY 年度 ASC, 都道府県番号 ASC, 保険者番号 ASC "

        未FD繰計国 = False

        Dim sjisEnc As Encoding = Encoding.GetEncoding(932)
        Dim objStreamWriter As New StreamWriter(pPATH, True, sjisEnc)
        wFileCheck = True

        Try
            OUTCNT = 0

            OdrReader = DBC.ExecuteSql2(SqlStr)

            If OdrReader.HasRows = True Then
                While OdrReader.Read = True
                    Dim wRecYMD As Date = OdrReader.Item("tb1_年度")

                    wOUT = ""

                    wOUT &= wRecYMD.ToString("yyyy").Substring(2, 2) '対象年度
                    wOUT &= "," & Val(OdrReader.Item("tb1_都道府県番号")).ToString("00")
                    ' A literal 0 fills the third position, where the per-insurer exports write
                    ' the insurer code.
                    wOUT &= "," & 0
                    wOUT &= "," & OdrReader.Item("tb1_M123")
                    wOUT &= "," & OdrReader.Item("tb1_M124")
                    wOUT &= "," & OdrReader.Item("tb1_M125")
                    wOUT &= "," & OdrReader.Item("tb1_M126")
                    wOUT &= "," & OdrReader.Item("tb1_M127")
                    wOUT &= "," & OdrReader.Item("tb1_M128")
                    wOUT &= "," & OdrReader.Item("tb1_M129")
                    wOUT &= "," & OdrReader.Item("tb1_M130")
                    wOUT &= "," & OdrReader.Item("tb1_M131")
                    wOUT &= "," & OdrReader.Item("tb1_M132")
                    wOUT &= "," & OdrReader.Item("tb1_M133")
                    wOUT &= "," & OdrReader.Item("tb1_M134")
                    wOUT &= "," & OdrReader.Item("tb1_M135")
                    wOUT &= "," & OdrReader.Item("tb1_M136")

                    objStreamWriter.WriteLine(CNM_CUT(wOUT))

                    OUTCNT += 1
                End While
            End If
            objStreamWriter.Close()
            wFileCheck = False
        Catch ex As Exception
            Throw New Exception("未FD繰計国 " & ex.Message, ex)
        Finally
            If wFileCheck = True Then
                objStreamWriter.Close()
            End If
            ' As in the other exports, a call with no rows removes the file at pPATH even when
            ' earlier calls appended to it.
            If (OUTCNT = 0) And (System.IO.File.Exists(pPATH) = True) Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT '国保保険者は国保連用件数に加算しちゃいます
            End If

            If OdrReader IsNot Nothing Then
                OdrReader.Dispose()
            End If

        End Try

        未FD繰計国 = True

    End Function
    ''' <summary>
    ''' Loads a comma-separated Shift_JIS file into 繰入金額WK, one array column per record, after any
    ''' columns already present. It returns False without an error when the file is missing or has
    ''' no records.
    ''' </summary>
    Public Function 未001国WKIN(ByVal gFILE As String) As Boolean

        Dim wTBL As String = ""
        Dim wARY() As String = Nothing
        Dim wCNT As Integer
        Dim I As Integer
        Dim j As Integer = 0
        Dim objFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        未001国WKIN = False

        Try

            If System.IO.File.Exists(gFILE) = False Then
                未001国WKIN = False
                Exit Function
            End If

            wCNT = -1
            I = 0

            Dim enc As Encoding = Encoding.GetEncoding(932)

            objFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            objFile.TextFieldType = FileIO.FieldType.Delimited
            objFile.SetDelimiters(",")

            ' Records run along the second dimension because ReDim Preserve can resize only the
            ' last one; rows 0 to 300 stay fixed.
            If 繰入金額WK Is Nothing Then
                ReDim 繰入金額WK(300, 0)
                I = 0
            Else
                ReDim Preserve 繰入金額WK(300, 繰入金額WK.GetLength(1))
                I = 繰入金額WK.GetLength(1) - 1
            End If

            While Not objFile.EndOfData

                Dim objline() As String = objFile.ReadFields()
                Dim strLine() As String = Nothing

                ' Has 501 slots, of which indexes 0 to 499 are filled. Missing trailing fields
                ' become "", so short lines do not fail the indexing below.
                ReDim strLine(500)

                '初期化
                For j = 0 To 499
                    If objline.Length > j Then
                        ' Commas, single quotes and semicolons are removed from every field.
                        strLine(j) = objline(j).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strLine(j) = ""
                    End If
                Next

                wCNT += 1
                ' The first record reuses the column added before the loop, and each later record
                ' adds a new one. With I = 3, records land in columns 3, 4, 5.
                If wCNT > 0 Then
                    ReDim Preserve 繰入金額WK(300, 繰入金額WK.GetLength(1))
                End If
                ' All 301 rows of the new column are set to "". Then only fields 0 to 16 are
                ' stored, trimmed at the end and with double quotes removed.
                For j = 0 To 繰入金額WK.GetLength(0) - 1
                    繰入金額WK(j, wCNT + I) = ""
                Next
                繰入金額WK(0, wCNT + I) = strLine(0).TrimEnd().Replace("""", "")
                繰入金額WK(1, wCNT + I) = strLine(1).TrimEnd().Replace("""", "")
                繰入金額WK(2, wCNT + I) = strLine(2).TrimEnd().Replace("""", "")
                繰入金額WK(3, wCNT + I) = strLine(3).TrimEnd().Replace("""", "")
                繰入金額WK(4, wCNT + I) = strLine(4).TrimEnd().Replace("""", "")
                繰入金額WK(5, wCNT + I) = strLine(5).TrimEnd().Replace("""", "")
                繰入金額WK(6, wCNT + I) = strLine(6).TrimEnd().Replace("""", "")
                繰入金額WK(7, wCNT + I) = strLine(7).TrimEnd().Replace("""", "")
                繰入金額WK(8, wCNT + I) = strLine(8).TrimEnd().Replace("""", "")
                繰入金額WK(9, wCNT + I) = strLine(9).TrimEnd().Replace("""", "")
                繰入金額WK(10, wCNT + I) = strLine(10).TrimEnd().Replace("""", "")
                繰入金額WK(11, wCNT + I) = strLine(11).TrimEnd().Replace("""", "")
                繰入金額WK(12, wCNT + I) = strLine(12).TrimEnd().Replace("""", "")
                繰入金額WK(13, wCNT + I) = strLine(13).TrimEnd().Replace("""", "")
                繰入金額WK(14, wCNT + I) = strLine(14).TrimEnd().Replace("""", "")
                繰入金額WK(15, wCNT + I) = strLine(15).TrimEnd().Replace("""", "")
                繰入金額WK(16, wCNT + I) = strLine(16).TrimEnd().Replace("""", "")

            End While

            objFile.Close()

            ' True only if at least one record was read.
            If wCNT >= 0 Then
                未001国WKIN = True
            End If

            Exit Function

        Catch ex As Exception

            ' Failures are rethrown with the method name prefixed; Finally still closes the
            ' parser.
            Throw New Exception("未001国WKIN " & ex.Message, ex)

        Finally
            If objFile IsNot Nothing Then
                objFile.Close()
            End If

        End Try

    End Function


End Class
