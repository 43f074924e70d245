' Moves insurer control data between Shift-JIS CSV files, shared work arrays and the 様式1H table.
' 未CNT2出 appends one line per matching insurer, keyed by a quoted field starting with CTL02, and
' 未CNT2入 reads such lines back into new columns of the shared CONTLWK array. 基FD01前 and 基FD01削
' walk the shared CONTL array to insert blank 様式1H rows or delete them. 基FD01入 walks 入力WK to
' update rows matched by year, prefecture number and insurer number. Each method rethrows a
' failure inside its Try as a new exception whose message starts with the method's name.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Text
Imports ELNORIX.ClsComFunc
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class FPDCLASSck

#Region "メンバー"

#End Region

#Region "未CNT2入"
    ''' <summary>
    ''' 未CNT2入
    ''' </summary>
    Public Function 未CNT2入(gFILE As String) As Boolean
        未CNT2入 = False
        ' Returns False when the file is missing, and True only when at least one CTL02 record was
        ' stored. The parser is declared before the Try so the Finally block can close it on every
        ' exit.
        Dim txtFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            If System.IO.File.Exists(gFILE) = False Then
                未CNT2入 = False
                Exit Function
            End If

            ' wkidx counts stored records from -1, and wkwideidx is the column the first one lands
            ' in, so record n goes to column wkwideidx + n.
            Dim wkidx As Integer
            wkidx = -1
            Dim wkwideidx As Integer
            wkwideidx = 0

            Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            txtFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sjis)
            txtFile.TextFieldType = FileIO.FieldType.Delimited
            txtFile.SetDelimiters(",")
            Dim lineArray() As String

            ' CONTLWK keeps rows 0 to 300 and grows by columns. An existing array gains one column
            ' here, before any line is read, so earlier columns survive and the new one stays even
            ' when no CTL02 record follows. Example: 3 columns on entry become 4 and wkwideidx is
            ' 3. The first record fills column 3, and the second widens the array to 5 and fills
            ' column 4.
            If CONTLWK Is Nothing Then
                ReDim CONTLWK(300, 0)
                wkwideidx = 0
            Else
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                wkwideidx = CONTLWK.GetLength(1) - 1
            End If


            Do Until txtFile.EndOfData

                lineArray = txtFile.ReadFields()

                'データ項目数
                Dim itmCUT() As String = Nothing

                ' Fields go into fixed slots so indexes up to 33 can be read without checking the
                ' line's length, and absent fields become empty strings. Commas, apostrophes and
                ' semicolons are removed.
                ReDim itmCUT(500)
                For ii = 0 To 499
                    If ii <= lineArray.Length - 1 Then
                        itmCUT(ii) = lineArray(ii).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        itmCUT(ii) = ""
                    End If
                Next

                ' A first field shorter than five characters, after quotes are removed, makes
                ' Substring throw and ends the read through the Catch.
                If itmCUT(0).Replace("""", "").Substring(0, 5) = "CTL02" Then

                    wkidx = wkidx + 1

                    If wkidx > 0 Then
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                    End If

                    ' The column is cleared, then row 0 takes the key and rows 7 to 39 take fields
                    ' 1 to 33, and the other rows stay empty. The three values written by 未CNT2出
                    ' land in rows 7, 8 and 9.
                    For I = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(I, wkidx + wkwideidx) = ""
                    Next
                    CONTLWK(0, wkidx + wkwideidx) = itmCUT(0).TrimEnd().Replace("""", "")
                    CONTLWK(7, wkidx + wkwideidx) = itmCUT(1).TrimEnd().Replace("""", "")
                    CONTLWK(8, wkidx + wkwideidx) = itmCUT(2).TrimEnd().Replace("""", "")
                    CONTLWK(9, wkidx + wkwideidx) = itmCUT(3).TrimEnd().Replace("""", "")
                    CONTLWK(10, wkidx + wkwideidx) = itmCUT(4).TrimEnd().Replace("""", "")
                    CONTLWK(11, wkidx + wkwideidx) = itmCUT(5).TrimEnd().Replace("""", "")
                    CONTLWK(12, wkidx + wkwideidx) = itmCUT(6).TrimEnd().Replace("""", "")
                    CONTLWK(13, wkidx + wkwideidx) = itmCUT(7).TrimEnd().Replace("""", "")
                    CONTLWK(14, wkidx + wkwideidx) = itmCUT(8).TrimEnd().Replace("""", "")
                    CONTLWK(15, wkidx + wkwideidx) = itmCUT(9).TrimEnd().Replace("""", "")
                    CONTLWK(16, wkidx + wkwideidx) = itmCUT(10).TrimEnd().Replace("""", "")
                    CONTLWK(17, wkidx + wkwideidx) = itmCUT(11).TrimEnd().Replace("""", "")
                    CONTLWK(18, wkidx + wkwideidx) = itmCUT(12).TrimEnd().Replace("""", "")
                    CONTLWK(19, wkidx + wkwideidx) = itmCUT(13).TrimEnd().Replace("""", "")
                    CONTLWK(20, wkidx + wkwideidx) = itmCUT(14).TrimEnd().Replace("""", "")
                    CONTLWK(21, wkidx + wkwideidx) = itmCUT(15).TrimEnd().Replace("""", "")
                    CONTLWK(22, wkidx + wkwideidx) = itmCUT(16).TrimEnd().Replace("""", "")
                    CONTLWK(23, wkidx + wkwideidx) = itmCUT(17).TrimEnd().Replace("""", "")
                    CONTLWK(24, wkidx + wkwideidx) = itmCUT(18).TrimEnd().Replace("""", "")
                    CONTLWK(25, wkidx + wkwideidx) = itmCUT(19).TrimEnd().Replace("""", "")
                    CONTLWK(26, wkidx + wkwideidx) = itmCUT(20).TrimEnd().Replace("""", "")
                    CONTLWK(27, wkidx + wkwideidx) = itmCUT(21).TrimEnd().Replace("""", "")
                    CONTLWK(28, wkidx + wkwideidx) = itmCUT(22).TrimEnd().Replace("""", "")
                    CONTLWK(29, wkidx + wkwideidx) = itmCUT(23).TrimEnd().Replace("""", "")
                    CONTLWK(30, wkidx + wkwideidx) = itmCUT(24).TrimEnd().Replace("""", "")
                    CONTLWK(31, wkidx + wkwideidx) = itmCUT(25).TrimEnd().Replace("""", "")
                    CONTLWK(32, wkidx + wkwideidx) = itmCUT(26).TrimEnd().Replace("""", "")
                    CONTLWK(33, wkidx + wkwideidx) = itmCUT(27).TrimEnd().Replace("""", "")
                    CONTLWK(34, wkidx + wkwideidx) = itmCUT(28).TrimEnd().Replace("""", "")
                    CONTLWK(35, wkidx + wkwideidx) = itmCUT(29).TrimEnd().Replace("""", "")
                    CONTLWK(36, wkidx + wkwideidx) = itmCUT(30).TrimEnd().Replace("""", "")
                    CONTLWK(37, wkidx + wkwideidx) = itmCUT(31).TrimEnd().Replace("""", "")
                    CONTLWK(38, wkidx + wkwideidx) = itmCUT(32).TrimEnd().Replace("""", "")
                    CONTLWK(39, wkidx + wkwideidx) = itmCUT(33).TrimEnd().Replace("""", "")
                End If

            Loop
            txtFile.Close()

            If wkidx >= 0 Then
                未CNT2入 = True
            End If

        Catch ex As System.Exception
            Throw New System.Exception("未CNT2入 " + ex.Message, ex)
        Finally
            If txtFile IsNot Nothing Then
                txtFile.Close()
            End If
        End Try

    End Function
#End Region

#Region "未CNT2出"
    ''' <summary>
    ''' 未CNT2出
    ''' </summary>
    Public Function 未CNT2出(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Only 保険者マスタ rows whose TCD and HCD equal the numeric values of the two code parameters
        ' are written, and Val turns non-numeric text into 0. OUTCNT counts this call's lines, and
        ' the Finally block adds it to CHKCNT.
        Dim DR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim buf As String = ""
        Dim boolDI As Boolean = False

        strSQL = "select "
        strSQL = strSQL & " tb1.OLDHCD As tb1_OLDHCD"
        strSQL = strSQL & ",tb1.HCD As tb1_HCD"
        strSQL = strSQL & ",tb1.TCD As tb1_TCD"
        strSQL = strSQL & " from 保険者マスタ As tb1 "
        strSQL = strSQL & "  where tb1.TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "    and   tb1.HCD=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        未CNT2出 = False

        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened for appending, so earlier lines stay. The writer is created before
        ' the Try, so a failure to open it skips the Finally block and the name prefix. boolDI
        ' tells the Finally block whether the writer still needs closing.
        Dim fs As New System.IO.StreamWriter(pPATH, True, sjis) 'CSVファイル
        boolDI = True

        Try

            OUTCNT = 0
            DR = DBC.ExecuteSql2(strSQL)

            If DR.HasRows = True Then
                Do Until DR.Read = False
                    ' pﾈﾝﾄﾞ is converted to Date implicitly and throws unless it parses as a date.
                    ' Only its two-digit year is used.
                    Dim wNENDO As Date = pﾈﾝﾄﾞ
                    ' A present, numerically nonzero OLDHCD replaces HCD in the key.
                    Dim wHCD As String = If(Not IsDBNull(DR("tb1_OLDHCD")), If(Val(DR("tb1_OLDHCD")) <> 0, DR("tb1_OLDHCD"), DR("tb1_HCD")), DR("tb1_HCD"))
                    buf = ""
                    ' The key is laid out as CTL02, then the two-digit year, the two-digit
                    ' prefecture code and the three-digit insurer number. Example: year 2021, TCD
                    ' 13 and number 5 give "CTL022113005" in quotes.
                    buf = buf & """CTL02" & wNENDO.ToString("yy") & Val(DR("tb1_TCD")).ToString("00") & Val(wHCD).ToString("000") & """"
                    ' The three values are looked up by year, prefecture and the current HCD, not
                    ' the number used in the key, and are written unquoted.
                    buf = buf & "," & Refer2("未様式選択表", "Y繰入金額", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & Val(DR("tb1_HCD")))
                    buf = buf & "," & Refer2("未様式選択表", "Y02", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & Val(DR("tb1_HCD")))
                    buf = buf & "," & Refer2("未様式選択表", "Y07", "NENDO='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' AND TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & Val(DR("tb1_HCD")))
                    fs.WriteLine(CNM_CUT(buf))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            fs.Close()
            boolDI = False
            未CNT2出 = True
        Catch ex As System.Exception
            Throw New System.Exception("未CNT2出 " & ex.Message, ex)
        Finally
            If boolDI = True Then
                fs.Close()
            End If
            If DR IsNot Nothing Then
                DR.Close()
            End If
            ' OUTCNT counts only this call, so a call that writes no rows deletes the file only
            ' when it holds no lines at all. This also runs after an exception.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
        End Try
    End Function
#End Region

#Region "基FD01入"
    ''' <summary>
    ''' 基FD01入
    ''' </summary>
    Public Function 基FD01入() As Boolean
        ' Returns False only when 入力WK is Nothing. Otherwise it processes columns until row 0 is
        ' empty or Nothing, then returns True. A column is used only when row 25 is "020" and the
        ' CONTL work entry SEL for its year, prefecture and insurer is 1.
        Dim strSQL As String = ""
        基FD01入 = False

        '被保険者
        If 入力WK Is Nothing Then
            基FD01入 = False
            Exit Function
        End If

        Try

            For ii As Integer = 0 To 入力WK.GetLength(1) - 1

                If 入力WK(0, ii) Is Nothing OrElse 入力WK(0, ii) = "" Then
                    Exit For
                End If

                ' Row 21 is yyyymmdd text, reshaped for the WHERE clause, e.g. "20210401" becomes
                ' "2021/04/01". Shorter text makes Substring throw.
                Dim wStr As String = 入力WK(21, ii)
                Dim 年度 As String = wStr.Substring(0, 4) & "/" & wStr.Substring(4, 2) & "/" & wStr.Substring(6, 2)

                Dim TCD As String = 入力WK(22, ii)
                Dim HCD As String = 入力WK(23, ii)

                ' And does not short-circuit, so the CONTL lookup runs for every column, even when
                ' row 25 differs.
                If 入力WK(25, ii) = "020" And CDbl(ワーク参照2("CONTL", "SEL", "NENDO = " & Val(入力WK(21, ii)) & " AND TCD = " & Val(入力WK(22, ii)) & " AND HCD = " & Val(入力WK(23, ii)), 0)) = 1 Then

                    Dim buf1 As String = ""

                    ' buf1 turns into a comma after the first assignment, so commas appear only
                    ' between SET items.
                    buf1 = ""
                    strSQL = ""
                    '''''''''''''''''''''''''''''
                    strSQL = strSQL & "UPDATE 様式1H"
                    strSQL = strSQL & "   SET "
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H011 = '" & Replace(入力WK(1, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H012A = '" & Replace(入力WK(2, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        ' Rows 3 to 5 hold the year number, month and day. Year 0 stores null.
                        ' Otherwise a value from WORK変数 is added to the year: 和暦西暦変換変数 from 20 up
                        ' and 和暦西暦変数年 below. The joined digits become a number formatted with
                        ' slashes: if the sum is 2023, month 4 and day 1 give "20230401" and then
                        ' 2023/04/01.
                        If Val(入力WK(3, ii)) = 0 Then
                            strSQL = strSQL & buf1 & "H013 = null"
                        Else
                            If Val(入力WK(3, ii)) >= 20 Then
                                strSQL = strSQL & buf1 & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(入力WK(3, ii))).ToString("0000") & Val(入力WK(4, ii)).ToString("00") & Val(入力WK(5, ii)).ToString("00")).ToString("0000/00/00") & "'"
                            Else
                                strSQL = strSQL & buf1 & "H013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(入力WK(3, ii))).ToString("0000") & Val(入力WK(4, ii)).ToString("00") & Val(入力WK(5, ii)).ToString("00")).ToString("0000/00/00") & "'"
                            End If
                        End If
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H016 = '" & Replace(入力WK(6, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H017 = '" & Replace(入力WK(7, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H018 = '" & Replace(入力WK(8, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H019 = '" & Replace(入力WK(9, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Then
                        strSQL = strSQL & buf1 & "H020 = '" & Replace(入力WK(10, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 2 Then
                        strSQL = strSQL & buf1 & "H021 = '" & Replace(入力WK(1, ii), "'", "''") & "'"
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 3 Then
                        strSQL = strSQL & buf1 & "H031 = " & Val(入力WK(1, ii))
                        buf1 = ","
                    End If
                    '''''''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 3 Then
                        strSQL = strSQL & buf1 & "H032 = " & Val(入力WK(2, ii))
                        buf1 = ","
                    End If
                    ''''''''''''''''''''''''''''''
                    strSQL = strSQL & buf1 & "省令8条 = '" & Replace(ワーク参照2("CONTL", "算定省令", "NENDO=" & Val(wStr) & " AND TCD=" & Val(TCD) & " AND HCD=" & Val(HCD), 1), "'", "''") & "'"
                    buf1 = ","
                    ''''''''''''''''''''''''''''''''''''''''
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & Replace(年度, "'", "''") & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & Val(入力WK(22, ii))
                    strSQL = strSQL & " AND 保険者番号 = " & Val(入力WK(23, ii))
                    ''''''''''''''''''''''''
                    If CDbl(入力WK(24, ii)) = 1 Or CDbl(入力WK(24, ii)) = 2 Or CDbl(入力WK(24, ii)) = 3 Then
                        Call DBC.ExecuteSql5(strSQL)
                    End If
                    ''''''''''''''''''''''''''''''
                End If
            Next

        Catch ex As System.Exception
            Throw New System.Exception("基FD01入 " & ex.Message, ex)
        Finally
        End Try
        基FD01入 = True
    End Function
#End Region

#Region "基FD01削"
    ''' <summary>
    ''' 基FD01削
    ''' </summary>
    Public Function 基FD01削() As Boolean
        ' Deletes 様式1H rows for each CONTL column whose row 106 is 1 and row 10 is 0, stopping at
        ' the first column with an empty row 0. This is the opposite row 10 value to the one
        ' 基FD01前 inserts for. Rows 1 to 3 give the year, prefecture and insurer, and a non-numeric
        ' row 106 or 10 makes CDbl throw.
        Dim strSQL As String = ""
        基FD01削 = False

        Try

            For cnt As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, cnt) = "" Then
                    Exit For
                End If

                If CDbl(CONTL(106, cnt)) = 1 And CDbl(CONTL(10, cnt)) = 0 Then
                    Dim WHENDO As String = CONTL(1, cnt)
                    ' The parsed Date is stored in a String, so the SQL gets the current culture's
                    ' short date text rather than the yyyymmdd input.
                    Dim NENDO As String = Date.Parse(WHENDO.Substring(0, 4) & "/" & WHENDO.Substring(4, 2) & "/" & WHENDO.Substring(6, 2))
                    strSQL = ""
                    strSQL = strSQL & "DELETE FROM 様式1H"
                    strSQL = strSQL & " WHERE "
                    strSQL = strSQL & "年度 = '" & NENDO & "'"
                    strSQL = strSQL & " AND 都道府県番号 = " & Val(CONTL(2, cnt))
                    strSQL = strSQL & " AND 保険者番号 = " & Val(CONTL(3, cnt))
                    DBC.ExecuteSql5(strSQL)
                End If
            Next

            基FD01削 = True
        Catch ex As System.Exception
            Throw New System.Exception("基FD01削 " & ex.Message, ex)
        Finally
        End Try

    End Function
#End Region

#Region "基FD01前"
    ''' <summary>
    ''' 基FD01前
    ''' </summary>
    Public Function 基FD01前(gﾈﾝﾄﾞ As String, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Inserts a blank 様式1H row for each CONTL column that matches the prefecture, for which
        ' Exist returns True, and whose rows 106 and 10 are both 1. It stops at the first column
        ' with an empty row 0. H013 is null, H031 and H032 are 0, and the text columns are empty.
        Dim strSQL As String = ""
        基FD01前 = False

        Try
            For cnt As Integer = 0 To CONTL.GetLength(1) - 1

                If CONTL(0, cnt) = "" Then
                    Exit For
                End If

                ' Row 2 is compared as text with the parameter padded to two digits, so "01"
                ' matches but "1" does not. And does not short-circuit, so Exist and the numeric
                ' parses run for every column, and non-numeric rows 3, 106 or 10 throw.
                If CONTL(2, cnt) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, cnt)), "様式1H", "保険者番号", "年度 = '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "' AND 都道府県番号 = " & Val(CONTL(2, cnt))) = True And
                    CDbl(CONTL(106, cnt)) = 1 And
                    CDbl(CONTL(10, cnt)) = 1 Then
                    strSQL = ""
                    strSQL = strSQL & "Insert Into 様式1H"
                    strSQL = strSQL & "  ("
                    strSQL = strSQL & "年度"
                    strSQL = strSQL & ",都道府県番号"
                    strSQL = strSQL & ",保険者番号"
                    strSQL = strSQL & ",H011"
                    strSQL = strSQL & ",H012A"
                    strSQL = strSQL & ",H013"
                    strSQL = strSQL & ",H016"
                    strSQL = strSQL & ",H017"
                    strSQL = strSQL & ",H018"
                    strSQL = strSQL & ",H019"
                    strSQL = strSQL & ",H020"
                    strSQL = strSQL & ",H021"
                    strSQL = strSQL & ",H031"
                    strSQL = strSQL & ",H032"
                    strSQL = strSQL & ",省令8条"
                    strSQL = strSQL & ") Values  ("
                    ' A blank year is inserted as null.
                    strSQL = strSQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                    strSQL = strSQL & "," & Val(CONTL(2, cnt))
                    strSQL = strSQL & "," & Val(CONTL(3, cnt))
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",null"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ",0"
                    strSQL = strSQL & ",0"
                    strSQL = strSQL & ",''"
                    strSQL = strSQL & ")"
                    Call DBC.ExecuteSql5(strSQL)
                End If
            Next

            基FD01前 = True
        Catch ex As System.Exception
            Throw New System.Exception("基FD01前 " & ex.Message, ex)
        Finally
        End Try
    End Function
#End Region
End Class
