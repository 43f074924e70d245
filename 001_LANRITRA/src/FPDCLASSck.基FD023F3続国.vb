' Writes comma-separated text files in code page 932 from three tables, one line per matching row,
' for a given year and prefecture. 基FD023F3続国 creates or overwrites its file with lines for every
' insurer selected for the prefecture, while 基FD023F401 and 基FD023F402 append lines for one
' insurer and one numbered column set to the file at pPATH. Each method builds its SQL, reads it
' through DBC.ExecuteSql2, swaps the insurer number for its OLDHCD from 保険者マスタ when one is set,
' and passes each line through CNM_CUT before writing. They share OUTCNT, reset on each call to
' the lines that call wrote, and CHKCNT, which adds up those counts across calls.
Option Explicit On

Imports LANRITRA.ScreenDesign
Imports System.Data.Odbc
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports LANRITRA.FPDCLASSck
Imports System.IO

Partial Public Class FPDCLASSck

#Region "             変数及び定数宣言"

#End Region

    ''' <summary>
    ''' Returns True only when the loop and the close both finish; any failure is rethrown, so
    ''' callers never see False from a completed call.
    ''' </summary>
    Public Function 基FD023F3続国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim w_buf As String = ""

        Dim sw As StreamWriter = Nothing
        Dim bOpen As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' Columns come in four groups that share a suffix (01 to 04), each group being one text
        ' column H010xx followed by eight numeric columns; the output line keeps this group order.
        SQL &= ",tb1.H01001 As tb1_H01001"
        SQL &= ",tb1.H07101 As tb1_H07101"
        SQL &= ",tb1.H07801 As tb1_H07801"
        SQL &= ",tb1.H07901 As tb1_H07901"
        SQL &= ",tb1.H08001 As tb1_H08001"
        SQL &= ",tb1.H08101 As tb1_H08101"
        SQL &= ",tb1.H08801 As tb1_H08801"
        SQL &= ",tb1.H08901 As tb1_H08901"
        SQL &= ",tb1.H09001 As tb1_H09001"

        SQL &= ",tb1.H01002 As tb1_H01002"
        SQL &= ",tb1.H07102 As tb1_H07102"
        SQL &= ",tb1.H07802 As tb1_H07802"
        SQL &= ",tb1.H07902 As tb1_H07902"
        SQL &= ",tb1.H08002 As tb1_H08002"
        SQL &= ",tb1.H08102 As tb1_H08102"
        SQL &= ",tb1.H08802 As tb1_H08802"
        SQL &= ",tb1.H08902 As tb1_H08902"
        SQL &= ",tb1.H09002 As tb1_H09002"

        SQL &= ",tb1.H01003 As tb1_H01003"
        SQL &= ",tb1.H07103 As tb1_H07103"
        SQL &= ",tb1.H07803 As tb1_H07803"
        SQL &= ",tb1.H07903 As tb1_H07903"
        SQL &= ",tb1.H08003 As tb1_H08003"
        SQL &= ",tb1.H08103 As tb1_H08103"
        SQL &= ",tb1.H08803 As tb1_H08803"
        SQL &= ",tb1.H08903 As tb1_H08903"
        SQL &= ",tb1.H09003 As tb1_H09003"

        SQL &= ",tb1.H01004 As tb1_H01004"
        SQL &= ",tb1.H07104 As tb1_H07104"
        SQL &= ",tb1.H07804 As tb1_H07804"
        SQL &= ",tb1.H07904 As tb1_H07904"
        SQL &= ",tb1.H08004 As tb1_H08004"
        SQL &= ",tb1.H08104 As tb1_H08104"
        SQL &= ",tb1.H08804 As tb1_H08804"
        SQL &= ",tb1.H08904 As tb1_H08904"
        SQL &= ",tb1.H09004 As tb1_H09004"

        SQL &= ",tb1.入力フラグ As tb1_入力フラグ"
        SQL &= " from 様式23HF03N As tb1 "
        ' The inner join with the filter below keeps only insurers listed in 県集計保険者 for the same
        ' year with DIV 'K' and 集計SEL01 set to 1; insurer number 0 is excluded.
        SQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"

        ' The year is embedded as a quoted literal with single quotes doubled, and the prefecture
        ' passes through 整数表記 so that only a reformatted integer reaches the SQL text.
        SQL &= "  where  tb2.DIV='K' " _
            & "  and   tb2.集計SEL01=1 " _
            & "  and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
            & "  and   tb1.都道府県番号=" & 整数表記(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
            & "  and   tb1.保険者番号<>0 " _
            & ""

        SQL &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "
        Dim rtn As Boolean = False
        ' Code page 932 is the Japanese Shift_JIS encoding; every line of the file is written with
        ' it.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The second argument False makes the writer overwrite any existing file at pPATH. It is
        ' opened before the Try, so a failure here skips the Finally cleanup.
        sw = New System.IO.StreamWriter(pPATH, False, enc)
        bOpen = True

        Try
            ' OUTCNT is reset here so that the Finally block judges only the lines written by this
            ' call.
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then

                Do Until DR.Read = False
                    ' The year printed on each line comes from the pﾈﾝﾄﾞ argument, not from the
                    ' row, so it must be text that CDate can read as a date.
                    Dim dtNendo As Date = CDate(pﾈﾝﾄﾞ) '年度
                    ' When 保険者マスタ holds an old code for this insurer it replaces the current
                    ' number; a stored "0" is treated as no old code.
                    Dim Hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If Hcd = "0" Then
                        Hcd = ""
                    End If
                    ' Example: insurer 12 with OLDHCD "0" keeps 12, and with year 2023 and
                    ' prefecture 7 the line starts "23,07,012" after the two-digit and three-digit
                    ' formatting below.
                    Dim s保険者番号 As String = If(Hcd <> "", Hcd, DR("tb1_保険者番号"))

                    w_buf = ""

                    '年度
                    w_buf &= Val(dtNendo.ToString("yy")).ToString("00")
                    '都道府県
                    w_buf &= "," & Val(DR("tb1_都道府県番号")).ToString("00")
                    '保険者番号
                    w_buf &= "," & Val(s保険者番号).ToString("000")
                    ' A text column is wrapped in double quotes only when it is non-empty; an
                    ' empty value leaves an empty field between the commas.
                    w_buf &= "," & If(DR("tb1_H01001") <> "", """" & (DR("tb1_H01001")) & """", "")
                    ' Val turns each numeric column into a number, reading only the leading
                    ' numeric part, so an empty string becomes 0.
                    w_buf &= "," & Val(DR("tb1_H07101"))
                    w_buf &= "," & Val(DR("tb1_H07801"))
                    w_buf &= "," & Val(DR("tb1_H07901"))
                    w_buf &= "," & Val(DR("tb1_H08001"))
                    w_buf &= "," & Val(DR("tb1_H08101"))
                    w_buf &= "," & Val(DR("tb1_H08801"))
                    w_buf &= "," & Val(DR("tb1_H08901"))
                    w_buf &= "," & Val(DR("tb1_H09001"))

                    w_buf &= "," & If(DR("tb1_H01002") <> "", """" & (DR("tb1_H01002")) & """", "")
                    w_buf &= "," & Val(DR("tb1_H07102"))
                    w_buf &= "," & Val(DR("tb1_H07802"))
                    w_buf &= "," & Val(DR("tb1_H07902"))
                    w_buf &= "," & Val(DR("tb1_H08002"))
                    w_buf &= "," & Val(DR("tb1_H08102"))
                    w_buf &= "," & Val(DR("tb1_H08802"))
                    w_buf &= "," & Val(DR("tb1_H08902"))
                    w_buf &= "," & Val(DR("tb1_H09002"))

                    w_buf &= "," & If(DR("tb1_H01003") <> "", """" & (DR("tb1_H01003")) & """", "")
                    w_buf &= "," & Val(DR("tb1_H07103"))
                    w_buf &= "," & Val(DR("tb1_H07803"))
                    w_buf &= "," & Val(DR("tb1_H07903"))
                    w_buf &= "," & Val(DR("tb1_H08003"))
                    w_buf &= "," & Val(DR("tb1_H08103"))
                    w_buf &= "," & Val(DR("tb1_H08803"))
                    w_buf &= "," & Val(DR("tb1_H08903"))
                    w_buf &= "," & Val(DR("tb1_H09003"))

                    w_buf &= "," & If(DR("tb1_H01004") <> "", """" & (DR("tb1_H01004")) & """", "")
                    w_buf &= "," & Val(DR("tb1_H07104"))
                    w_buf &= "," & Val(DR("tb1_H07804"))
                    w_buf &= "," & Val(DR("tb1_H07904"))
                    w_buf &= "," & Val(DR("tb1_H08004"))
                    w_buf &= "," & Val(DR("tb1_H08104"))
                    w_buf &= "," & Val(DR("tb1_H08804"))
                    w_buf &= "," & Val(DR("tb1_H08904"))
                    w_buf &= "," & Val(DR("tb1_H09004"))

                    ' The input flag is written as read, without quoting or conversion.
                    w_buf &= "," & DR("tb1_入力フラグ")

                    ' Each line goes through CNM_CUT before it is written, and OUTCNT counts the
                    ' lines written.
                    sw.WriteLine(CNM_CUT(w_buf))
                    OUTCNT += 1
                Loop
            End If

            '書き込むファイルが既に存在している場合は、上書きする
            sw.Close()
            bOpen = False
            rtn = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基FD023F3続国 " & ex.Message, ex)
        Finally
            ' The writer is closed here only if the Try did not reach its own Close, which happens
            ' when an exception occurred.
            If bOpen = True Then
                sw.Close()
            End If
            ' A file with no lines is deleted. If an exception occurs after some lines, OUTCNT is
            ' above zero, so the partial file stays and its count is still added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' pINDX picks the two-digit suffix of the source columns, while p行 is written into the record
    ''' identifier; the result is always True unless an exception is rethrown.
    ''' </summary>
    Public Function 基FD023F401(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim w_buf As String = ""

        Dim sw As StreamWriter = Nothing
        Dim bOpen As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        ' Example: pINDX 3 selects H01003 and H09103 to H10003, each aliased without the suffix so
        ' that the loop below reads the same names for any index.
        SQL &= ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL &= ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL &= ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        SQL &= ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQL &= ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQL &= ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQL &= ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQL &= ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        SQL &= ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL &= ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL &= ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        SQL &= " from 様式23HF04 As tb1 "
        ' Filters to a single insurer, so normally only its rows for that year and prefecture are
        ' written.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
            & "  and   tb1.都道府県番号=" & 整数表記(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
            & "  and   tb1.保険者番号=" & 整数表記(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Dim rtn As Boolean = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' True opens the file in append mode, so lines follow whatever earlier calls wrote to
        ' pPATH, such as a file started by the overwriting 基FD023F3続国.
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        bOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then

                Do Until DR.Read = False
                    ' Here the year is taken from the row rather than from pﾈﾝﾄﾞ, so the 年度 column
                    ' must convert to Date.
                    Dim dtNendo As Date = DR("tb1_年度") '年度
                    Dim sNendo As String = DR("tb1_年度")
                    Dim sTodouJiban As String = DR("tb1_都道府県番号")
                    Dim Hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If Hcd = "0" Then
                        Hcd = ""
                    End If
                    ' The old or current insurer number is formatted to three digits; for example
                    ' 45 becomes "045".
                    Dim s保険者番号 As String = Val(CStr(If(Hcd <> "", Hcd, DR("tb1_保険者番号")))).ToString("000")

                    Dim sINDX As String = p行.ToString("00")
                    ' The quoted identifier is "3F4", then p行 in two digits, the year's last two
                    ' digits, the prefecture in two digits and the insurer in three digits; for
                    ' example p行 5, year 2023, prefecture 13 and insurer 45 give "3F4052313045".
                    w_buf = ""
                    'レコード識別コード
                    w_buf &= """3F4" & sINDX & dtNendo.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & s保険者番号 & """"


                    '通番号
                    w_buf &= ",""" & DR("tb1_H010") & """"

                    ' Unlike 基FD023F3続国, these ten values are written exactly as read, without Val
                    ' conversion, while H010 before them is always quoted.
                    w_buf &= "," & DR("tb1_H091")
                    w_buf &= "," & DR("tb1_H092")
                    w_buf &= "," & DR("tb1_H093")
                    w_buf &= "," & DR("tb1_H094")
                    w_buf &= "," & DR("tb1_H095")
                    w_buf &= "," & DR("tb1_H096")
                    w_buf &= "," & DR("tb1_H097")
                    w_buf &= "," & DR("tb1_H098")
                    w_buf &= "," & DR("tb1_H099")
                    w_buf &= "," & DR("tb1_H100")

                    sw.WriteLine(CNM_CUT(w_buf))
                    OUTCNT += 1
                Loop
            End If

            sw.Close()
            bOpen = False

        Catch ex As Exception
            Throw New Exception("基FD023F401 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If
            ' Because the file is appended to, it is deleted only when this call wrote nothing and
            ' the file is also empty, so lines from earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD023F401 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD023F401, but it reads table 様式23HF042 and columns H131 to H140 for the pINDX
    ''' suffix, and it writes the same "3F4" identifier layout.
    ''' </summary>
    Public Function 基FD023F402(pPATH As String, pINDX As Integer, p行 As Integer, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim w_buf As String = ""

        Dim sw As StreamWriter = Nothing
        Dim bOpen As Boolean = False

        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"
        SQL &= ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        SQL &= ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        SQL &= ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        SQL &= ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        SQL &= ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        SQL &= ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        SQL &= ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        SQL &= ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        SQL &= ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        SQL &= ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"
        SQL &= " from 様式23HF042 As tb1 "
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
            & "  and   tb1.都道府県番号=" & 整数表記(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
            & "  and   tb1.保険者番号=" & 整数表記(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Dim rtn As Boolean = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sw = New System.IO.StreamWriter(pPATH, True, enc)
        bOpen = True

        Try
            OUTCNT = 0

            DR = DBC.ExecuteSql2(SQL)
            If DR.HasRows = True Then

                Do Until DR.Read = False
                    Dim dtNendo As Date = DR("tb1_年度") '年度
                    Dim sNendo As String = DR("tb1_年度")
                    Dim sTodouJiban As String = DR("tb1_都道府県番号")
                    Dim Hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR("tb1_保険者番号"))
                    If Hcd = "0" Then
                        Hcd = ""
                    End If
                    Dim s保険者番号 As String = Val(CStr(If(Hcd <> "", Hcd, DR("tb1_保険者番号")))).ToString("000")

                    Dim sINDX As String = p行.ToString("00")
                    w_buf = ""
                    'レコード識別コード
                    w_buf &= """3F4" & sINDX & dtNendo.ToString("yyyy").Substring(2, 2) & Val(DR("tb1_都道府県番号")).ToString("00") & s保険者番号 & """"

                    ' Where 基FD023F401 writes the quoted H010 value, this line always writes a
                    ' literal 0, so both kinds of lines have the same number of fields.
                    w_buf &= "," & 0
                    w_buf &= "," & DR("tb1_H131")
                    w_buf &= "," & DR("tb1_H132")
                    w_buf &= "," & DR("tb1_H133")
                    w_buf &= "," & DR("tb1_H134")
                    w_buf &= "," & DR("tb1_H135")
                    w_buf &= "," & DR("tb1_H136")
                    w_buf &= "," & DR("tb1_H137")
                    w_buf &= "," & DR("tb1_H138")
                    w_buf &= "," & DR("tb1_H139")
                    w_buf &= "," & DR("tb1_H140")

                    sw.WriteLine(CNM_CUT(w_buf))
                    OUTCNT += 1
                Loop
            End If

            sw.Close()
            bOpen = False

        Catch ex As Exception
            Throw New Exception("基FD023F402 " & ex.Message, ex)
        Finally
            If bOpen = True Then
                sw.Close()
            End If
            ' As in 基FD023F401, the appended file is removed only when it is empty and this call
            ' wrote no lines; otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If DR IsNot Nothing Then
                DR.Dispose()
            End If
        End Try

        基FD023F402 = True
    End Function

    ''' <summary>
    ''' Parses with invariant culture, allowing surrounding whitespace and a leading sign, and
    ''' writes the number back in plain form; for example "007" gives "7" and " 13 " gives "13".
    ''' Text that is not an integer throws FormatException, and values beyond the Long range throw
    ''' OverflowException, so the calling method's Catch reports it.
    ''' </summary>
    Private Shared Function 整数表記(pValue As String) As String
        Return Long.Parse(pValue, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
