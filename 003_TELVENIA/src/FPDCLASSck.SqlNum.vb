' Loads Shift-JIS CSV files into the shared string grids 入力WK and CONTLWK, writes one column of
' flagged CONTL rows into the 算定省令 table, and exports 保険者マスタ rows with related 様式2S values as CSV.
' Both loaders append to any rows their grid already holds, adding one entry to the second
' dimension per record, so repeated calls accumulate. FD算定更 only processes CONTL rows whose column
' 106 equals 1, and NET選択 sets that column to 0 on every row, so the flag must be set between the
' two calls for anything to be written. SqlNum and SqlText normalise values before they are joined
' into SQL text. 産CNT1出 counts its lines in OUTCNT, adds them to CHKCNT, and deletes the output
' file when it wrote none.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.Odbc
Imports System.Globalization
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    '制御マスタ

    '入力ファイルWK 横25

    '様式2S

    '保険者マスタ

    Private Function SqlNum(v As String) As String
        ' Trims the value, parses it with invariant culture and Number style (sign, thousands
        ' separators and decimals allowed), and prints it again in invariant form, so " 1,234.50 "
        ' becomes "1234.50". Text that is not a number throws, and the calling method's Catch
        ' reports the error.
        Return Decimal.Parse(v.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; Nothing yields an empty string.
    ''' </summary>
    Private Function SqlText(v As String) As String
        If v Is Nothing Then Return ""
        Return v.Replace("'", "''")
    End Function


    ''' <summary>
    ''' Appends every record of the CSV at gFILE to 入力WK, one grid entry per record, keeping fields
    ''' 0 to 25. Returns False when the file is missing or has no records. Any error is rethrown
    ''' with the method name in front.
    ''' </summary>
    Public Function FD市IN(gFILE As String) As Boolean

        FD市IN = False

        Try
            If Not File.Exists(gFILE) Then
                Return False
            End If

            ' FCNT starts at -1 so the first record read gets offset 0; OLDCNT is the grid index
            ' where this call's records begin.
            Dim FCNT As Integer = -1
            Dim OLDCNT As Integer = 0

            ' Code page 932 is Shift-JIS, the encoding the file is read with.
            Dim sjis_enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            Using lcsv As New FileIO.TextFieldParser(gFILE, sjis_enc)
            lcsv.TextFieldType = FileIO.FieldType.Delimited
            lcsv.SetDelimiters(",")

            ' ReDim Preserve can only resize the last dimension, so records are stored along
            ' dimension 1 and the 301 field slots along dimension 0. With 3 existing entries the
            ' grid grows to 4 and OLDCNT becomes 3, so the first new record lands at index 3.
            If 入力WK Is Nothing Then
                ReDim 入力WK(300, 0)
                OLDCNT = 0
            Else
                ReDim Preserve 入力WK(300, 入力WK.GetLength(1))
                OLDCNT = 入力WK.GetLength(1) - 1
            End If


            Dim rec() As String
            Dim r() As String

            Do While Not lcsv.EndOfData

                rec = lcsv.ReadFields()
                ' r is padded with "" up to index 499, so the fixed reads of r(0) to r(25) below
                ' work even for lines with fewer fields.
                r = Nothing : ReDim r(500)

                For ii = 0 To 499

                    If ii <= rec.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every field before
                        ' it is stored.
                        r(ii) = rec(ii).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        r(ii) = ""
                    End If
                Next

                FCNT += 1

                ' The first record of this call uses the slot reserved before the loop; each later
                ' record adds one more entry, so 3 records on an empty grid leave it with 3
                ' entries.
                If FCNT > 0 Then
                    ReDim Preserve 入力WK(300, 入力WK.GetLength(1))

                End If

                'ﾃﾞｰﾀｸﾘｱ
                For jj As Integer = 0 To 入力WK.GetLength(0) - 1
                    入力WK(jj, FCNT + OLDCNT) = ""
                Next

                '各項目にﾃﾞｰﾀｾｯﾄ
                入力WK(0, FCNT + OLDCNT) = r(0).TrimEnd.Replace("""", "")
                入力WK(1, FCNT + OLDCNT) = r(1).TrimEnd.Replace("""", "")
                入力WK(2, FCNT + OLDCNT) = r(2).TrimEnd.Replace("""", "")
                入力WK(3, FCNT + OLDCNT) = r(3).TrimEnd.Replace("""", "")
                入力WK(4, FCNT + OLDCNT) = r(4).TrimEnd.Replace("""", "")
                入力WK(5, FCNT + OLDCNT) = r(5).TrimEnd.Replace("""", "")
                入力WK(6, FCNT + OLDCNT) = r(6).TrimEnd.Replace("""", "")
                入力WK(7, FCNT + OLDCNT) = r(7).TrimEnd.Replace("""", "")
                入力WK(8, FCNT + OLDCNT) = r(8).TrimEnd.Replace("""", "")
                入力WK(9, FCNT + OLDCNT) = r(9).TrimEnd.Replace("""", "")
                入力WK(10, FCNT + OLDCNT) = r(10).TrimEnd.Replace("""", "")
                入力WK(11, FCNT + OLDCNT) = r(11).TrimEnd.Replace("""", "")
                入力WK(12, FCNT + OLDCNT) = r(12).TrimEnd.Replace("""", "")
                入力WK(13, FCNT + OLDCNT) = r(13).TrimEnd.Replace("""", "")
                入力WK(14, FCNT + OLDCNT) = r(14).TrimEnd.Replace("""", "")
                入力WK(15, FCNT + OLDCNT) = r(15).TrimEnd.Replace("""", "")
                入力WK(16, FCNT + OLDCNT) = r(16).TrimEnd.Replace("""", "")
                入力WK(17, FCNT + OLDCNT) = r(17).TrimEnd.Replace("""", "")
                入力WK(18, FCNT + OLDCNT) = r(18).TrimEnd.Replace("""", "")
                入力WK(19, FCNT + OLDCNT) = r(19).TrimEnd.Replace("""", "")
                入力WK(20, FCNT + OLDCNT) = r(20).TrimEnd.Replace("""", "")
                入力WK(21, FCNT + OLDCNT) = r(21).TrimEnd.Replace("""", "")
                入力WK(22, FCNT + OLDCNT) = r(22).TrimEnd.Replace("""", "")
                入力WK(23, FCNT + OLDCNT) = r(23).TrimEnd.Replace("""", "")
                入力WK(24, FCNT + OLDCNT) = r(24).TrimEnd.Replace("""", "")
                入力WK(25, FCNT + OLDCNT) = r(25).TrimEnd.Replace("""", "")


            Loop
            ' Closing here happens before End Using disposes the parser.
            lcsv.Close()
            End Using


            ' FCNT is still -1 only if the loop read no record, so an empty file returns False.
            If FCNT >= 0 Then

                FD市IN = True
            Else

            End If


        Catch ex As Exception
            ' Wraps the error with the method name and keeps the original as the inner exception.
            Throw New Exception("FD市IN " + ex.Message, ex)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' For each CONTL row flagged in column 106, writes the text in column 105 into the 算定省令 column
    ''' chosen by gDIV, keyed on NENDO, TCD and HCD. It tries an UPDATE first and falls back to an
    ''' INSERT. Returns False only when CONTL is Nothing.
    ''' </summary>
    Public Function FD算定更(gDIV As String) As Boolean

        Dim SQL As String = ""
        Dim gTEKIYOU As String = ""
        Dim TDATE As String = ""

        Dim maxcnt As Integer = 0
        Dim CNT As Integer = 0
        Dim SR As Integer = 0

        Try

            If (CONTL Is Nothing) Then
                Return False
            End If

            SQL = ""

            'CONTL,CONTLの存在するだけ
            maxcnt = CONTL.GetLength(1) - 1 '入力行MAX

            SR = 0

            For CNT = 0 To maxcnt

                ' The first row whose key column is Nothing or empty ends the scan, so rows after
                ' it are never processed.
                If CONTL(0, CNT) Is Nothing Then Exit For
                ' The next step reads column 1 as yyyyMMdd, rebuilds it as yyyy/MM/dd and parses
                ' it. Because TDATE is a String, the parsed date is turned back into text in the
                ' current culture, and that text goes into NENDO.
                If CONTL(0, CNT) = "" Then Exit For

                'yyyyMMddを日付に
                TDATE = DateTime.Parse(CONTL(1, CNT).Substring(0, 4) & "/" & CONTL(1, CNT).Substring(4, 2) & "/" & CONTL(1, CNT).Substring(6, 2))

                ' With Option Strict Off, comparing this string to 1 converts it to a number. Only
                ' rows whose flag converts to 1 continue; all other rows are skipped.
                gTEKIYOU = CONTL(106, CNT)
                If gTEKIYOU = 1 Then
                Else
                    Continue For
                End If

                ' Column 105 is quoted as text, while columns 2 and 3 must be numeric; a
                ' non-numeric code throws and stops the remaining rows.
                Dim wVAL As String = SqlText(CONTL(105, CNT))
                Dim wTCD As String = SqlNum(CONTL(2, CNT))
                Dim wHCD As String = SqlNum(CONTL(3, CNT))

                '#####################################################
                '存在チェック
                '#####################################################

                SQL = ""
                ' The UPDATE runs first; a DBC.ExecuteSql5 result of zero or less is what triggers
                ' the INSERT below.
                SQL += "UPDATE 算定省令"
                SQL += "   SET "


                ' gDIV chooses the one column that receives wVAL: T 追加, K 基盤, J 事業, H 変更, M 未就, S
                ' 産前.
                If gDIV = "T" Then
                    SQL += "追加 = '" & wVAL & "'"
                End If
                If gDIV = "K" Then
                    SQL += "基盤 = '" & wVAL & "'"
                End If

                If gDIV = "J" Then
                    SQL += "事業 = '" & wVAL & "'"
                End If

                If gDIV = "H" Then
                    SQL += "変更 = '" & wVAL & "'"
                End If

                If gDIV = "M" Then
                    SQL += "未就 = '" & wVAL & "'"
                End If

                If gDIV = "S" Then
                    SQL += "産前 = '" & wVAL & "'"
                End If


                SQL += " WHERE "
                SQL += "NENDO = '" & TDATE & "'"
                SQL += " AND TCD = " & wTCD
                SQL += " AND HCD = " & wHCD

                ' When no existing row is reported, a new row is inserted for the same NENDO, TCD
                ' and HCD key.
                If DBC.ExecuteSql5(SQL) <= 0 Then

                    SQL = ""
                    SQL += "Insert Into 算定省令"
                    SQL += "  ("
                    SQL += "NENDO"
                    SQL += ",TCD"
                    SQL += ",HCD"
                    SQL += ",追加"
                    SQL += ",基盤"
                    SQL += ",事業"
                    SQL += ",変更"
                    SQL += ",未就"
                    SQL += ",産前"
                    SQL += ") Values  ("
                    SQL += " '" & TDATE & "'"
                    SQL += "," & wTCD
                    SQL += "," & wHCD

                    ' Only the column matching gDIV gets wVAL and the other five get ''. A later
                    ' call with another gDIV then updates those columns on the same key instead of
                    ' inserting.
                    SQL += ", '" & If(gDIV = "T", wVAL, "") & "'"
                    SQL += ", '" & If(gDIV = "K", wVAL, "") & "'"
                    SQL += ", '" & If(gDIV = "J", wVAL, "") & "'"
                    SQL += ", '" & If(gDIV = "H", wVAL, "") & "'"
                    SQL += ", '" & If(gDIV = "M", wVAL, "") & "'"
                    SQL += ", '" & If(gDIV = "S", wVAL, "") & "'"

                    SQL += ")"

                    ' The INSERT result is not acted on, so the loop continues either way.
                    If DBC.ExecuteSql5(SQL) <= 0 Then

                    Else

                    End If

                End If

            Next


        Catch ex As Exception
            ' A failure on any row stops the loop. Statements already sent for earlier rows are
            ' not undone here.
            Throw New Exception("FD算定更 " + ex.Message, ex)
        End Try

        ' Reached after the loop finishes, so the result is True even when no row was flagged.
        FD算定更 = True

    End Function


    '#################################################################
    'NET選択チェック
    '#################################################################
    Public Function NET選択() As Boolean

        ' Keeps columns 0 to 105 of every CONTL row as they are and sets the selection flag in
        ' column 106 to 0. If CONTL is Nothing, GetLength throws and the error is rethrown with
        ' the method name.
        Dim maxcnt As Integer = 0
        Dim CNT As Integer = 0

        Try

            maxcnt = CONTL.GetLength(1) - 1 '入力行MAX

            For CNT = 0 To maxcnt

                ' Each of these assignments stores a value back into its own cell, so the data in
                ' columns 0 to 105 does not change.
                CONTL(0, CNT) = CONTL(0, CNT)
                CONTL(1, CNT) = CONTL(1, CNT)
                CONTL(2, CNT) = CONTL(2, CNT)
                CONTL(3, CNT) = CONTL(3, CNT)
                CONTL(4, CNT) = CONTL(4, CNT)
                CONTL(5, CNT) = CONTL(5, CNT)
                CONTL(6, CNT) = CONTL(6, CNT)
                CONTL(7, CNT) = CONTL(7, CNT)
                CONTL(8, CNT) = CONTL(8, CNT)
                CONTL(9, CNT) = CONTL(9, CNT)
                CONTL(10, CNT) = CONTL(10, CNT)
                CONTL(11, CNT) = CONTL(11, CNT)
                CONTL(12, CNT) = CONTL(12, CNT)
                CONTL(13, CNT) = CONTL(13, CNT)
                CONTL(14, CNT) = CONTL(14, CNT)
                CONTL(15, CNT) = CONTL(15, CNT)
                CONTL(16, CNT) = CONTL(16, CNT)
                CONTL(17, CNT) = CONTL(17, CNT)
                CONTL(18, CNT) = CONTL(18, CNT)
                CONTL(19, CNT) = CONTL(19, CNT)
                CONTL(20, CNT) = CONTL(20, CNT)
                CONTL(21, CNT) = CONTL(21, CNT)
                CONTL(22, CNT) = CONTL(22, CNT)
                CONTL(23, CNT) = CONTL(23, CNT)
                CONTL(24, CNT) = CONTL(24, CNT)
                CONTL(25, CNT) = CONTL(25, CNT)
                CONTL(26, CNT) = CONTL(26, CNT)
                CONTL(27, CNT) = CONTL(27, CNT)
                CONTL(28, CNT) = CONTL(28, CNT)
                CONTL(29, CNT) = CONTL(29, CNT)
                CONTL(30, CNT) = CONTL(30, CNT)
                CONTL(31, CNT) = CONTL(31, CNT)
                CONTL(32, CNT) = CONTL(32, CNT)
                CONTL(33, CNT) = CONTL(33, CNT)
                CONTL(34, CNT) = CONTL(34, CNT)
                CONTL(35, CNT) = CONTL(35, CNT)
                CONTL(36, CNT) = CONTL(36, CNT)
                CONTL(37, CNT) = CONTL(37, CNT)
                CONTL(38, CNT) = CONTL(38, CNT)
                CONTL(39, CNT) = CONTL(39, CNT)
                CONTL(40, CNT) = CONTL(40, CNT)
                CONTL(41, CNT) = CONTL(41, CNT)
                CONTL(42, CNT) = CONTL(42, CNT)
                CONTL(43, CNT) = CONTL(43, CNT)
                CONTL(44, CNT) = CONTL(44, CNT)
                CONTL(45, CNT) = CONTL(45, CNT)
                CONTL(46, CNT) = CONTL(46, CNT)
                CONTL(47, CNT) = CONTL(47, CNT)
                CONTL(48, CNT) = CONTL(48, CNT)
                CONTL(49, CNT) = CONTL(49, CNT)
                CONTL(50, CNT) = CONTL(50, CNT)
                CONTL(51, CNT) = CONTL(51, CNT)
                CONTL(52, CNT) = CONTL(52, CNT)
                CONTL(53, CNT) = CONTL(53, CNT)
                CONTL(54, CNT) = CONTL(54, CNT)
                CONTL(55, CNT) = CONTL(55, CNT)
                CONTL(56, CNT) = CONTL(56, CNT)
                CONTL(57, CNT) = CONTL(57, CNT)
                CONTL(58, CNT) = CONTL(58, CNT)
                CONTL(59, CNT) = CONTL(59, CNT)
                CONTL(60, CNT) = CONTL(60, CNT)
                CONTL(61, CNT) = CONTL(61, CNT)
                CONTL(62, CNT) = CONTL(62, CNT)
                CONTL(63, CNT) = CONTL(63, CNT)
                CONTL(64, CNT) = CONTL(64, CNT)
                CONTL(65, CNT) = CONTL(65, CNT)
                CONTL(66, CNT) = CONTL(66, CNT)
                CONTL(67, CNT) = CONTL(67, CNT)
                CONTL(68, CNT) = CONTL(68, CNT)
                CONTL(69, CNT) = CONTL(69, CNT)
                CONTL(70, CNT) = CONTL(70, CNT)
                CONTL(71, CNT) = CONTL(71, CNT)
                CONTL(72, CNT) = CONTL(72, CNT)
                CONTL(73, CNT) = CONTL(73, CNT)
                CONTL(74, CNT) = CONTL(74, CNT)
                CONTL(75, CNT) = CONTL(75, CNT)
                CONTL(76, CNT) = CONTL(76, CNT)
                CONTL(77, CNT) = CONTL(77, CNT)
                CONTL(78, CNT) = CONTL(78, CNT)
                CONTL(79, CNT) = CONTL(79, CNT)
                CONTL(80, CNT) = CONTL(80, CNT)
                CONTL(81, CNT) = CONTL(81, CNT)
                CONTL(82, CNT) = CONTL(82, CNT)
                CONTL(83, CNT) = CONTL(83, CNT)
                CONTL(84, CNT) = CONTL(84, CNT)
                CONTL(85, CNT) = CONTL(85, CNT)
                CONTL(86, CNT) = CONTL(86, CNT)
                CONTL(87, CNT) = CONTL(87, CNT)
                CONTL(88, CNT) = CONTL(88, CNT)
                CONTL(89, CNT) = CONTL(89, CNT)
                CONTL(90, CNT) = CONTL(90, CNT)
                CONTL(91, CNT) = CONTL(91, CNT)
                CONTL(92, CNT) = CONTL(92, CNT)
                CONTL(93, CNT) = CONTL(93, CNT)
                CONTL(94, CNT) = CONTL(94, CNT)
                CONTL(95, CNT) = CONTL(95, CNT)
                CONTL(96, CNT) = CONTL(96, CNT)
                CONTL(97, CNT) = CONTL(97, CNT)
                CONTL(98, CNT) = CONTL(98, CNT)
                CONTL(99, CNT) = CONTL(99, CNT)
                CONTL(100, CNT) = CONTL(100, CNT)
                CONTL(101, CNT) = CONTL(101, CNT)
                CONTL(102, CNT) = CONTL(102, CNT)
                CONTL(103, CNT) = CONTL(103, CNT)
                CONTL(104, CNT) = CONTL(104, CNT)
                CONTL(105, CNT) = CONTL(105, CNT)

                '選択項目 0:選択無し 1:選択有
                CONTL(106, CNT) = 0

            Next

            ' True is returned once every row, including empty ones, has had its flag cleared.
            NET選択 = True

        Catch ex As Exception
            Throw New Exception("NET選択 " + ex.Message, ex)
        End Try

    End Function

    '産CNT
    Public Function 産CNT1入(gFILE As String) As Boolean

        産CNT1入 = False

        ' Like FD市IN, but appends to CONTLWK and keeps only records whose first field, with quotes
        ' removed, starts with CTL01. It stores field 0 in column 0 and field 5 in column 6.
        Try
            If Not File.Exists(gFILE) Then
                Return False
            End If

            ' FCNT counts only the CTL01 records, so lines of other types take no grid slot.
            Dim FCNT As Integer = -1
            Dim OLDCNT As Integer = 0

            ' Reads the file as Shift-JIS.
            Dim sjis_enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            Using lcsv As New FileIO.TextFieldParser(gFILE, sjis_enc)
            lcsv.TextFieldType = FileIO.FieldType.Delimited
            lcsv.SetDelimiters(",")

            ' Same growth rule as in FD市IN: new records start at index OLDCNT in the second
            ' dimension.
            If CONTLWK Is Nothing Then
                ReDim CONTLWK(300, 0)
                OLDCNT = 0
            Else
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                OLDCNT = CONTLWK.GetLength(1) - 1
            End If


            Dim rec() As String
            Dim r() As String

            Do While Not lcsv.EndOfData

                rec = lcsv.ReadFields()
                ' Padding to 500 entries keeps r(5) available for short lines.
                r = Nothing : ReDim r(500)

                For ii = 0 To 499

                    If ii <= rec.Length - 1 Then
                        r(ii) = rec(ii).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        r(ii) = ""
                    End If
                Next

                ' A first field shorter than five characters makes Substring throw, which aborts
                ' the whole load through the Catch below.
                If r(0).Replace("""", "").Substring(0, 5) = "CTL01" Then

                    FCNT += 1

                    If FCNT > 0 Then
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))

                    End If

                    'ﾃﾞｰﾀｸﾘｱ
                    For jj As Integer = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(jj, FCNT + OLDCNT) = ""
                    Next

                    '各項目にﾃﾞｰﾀｾｯﾄ
                    CONTLWK(0, FCNT + OLDCNT) = r(0).TrimEnd.Replace("""", "")
                    ' In the lines 産CNT1出 writes, field 5 is the 省令8条 value, so reading such a
                    ' file back puts that value into column 6.
                    CONTLWK(6, FCNT + OLDCNT) = r(5).TrimEnd.Replace("""", "")


                End If

            Loop
            ' The parser is closed before the Using block ends.
            lcsv.Close()
            End Using


            ' Returns True only when at least one CTL01 record was stored.
            If FCNT >= 0 Then

                産CNT1入 = True
            Else

            End If


        Catch ex As Exception
            ' Wraps the error with the method name and keeps the inner exception.
            Throw New Exception("産CNT1入 " + ex.Message, ex)
        Finally

        End Try
    End Function


    ''#################################################################
    '      '　機能：保険者別CSV出力
    ''#################################################################
    Public Function 産CNT1出( _
     pPATH As String _
     , pﾈﾝﾄﾞ As String _
     , pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String _
     , pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String _
 ) As Boolean

        ' Writes one Shift-JIS CSV line to pPATH for each 保険者マスタ row that matches the prefecture
        ' and insurer codes, adding five values fetched from 様式2S.
        Dim dtmpmst As OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim wRec As String = ""
        Dim swMsg As Boolean = False

        ' These conversions run outside the Try, so a non-numeric code throws without the
        ' method-name prefix and before any file is created.
        Dim wTCDP As String = SqlNum(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        Dim wHCDP As String = SqlNum(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        Dim wNENDO As String = SqlText(pﾈﾝﾄﾞ)

        SQL = "select "
        SQL += " tb1.OLDHCD As tb1_OLDHCD"
        SQL += ",tb1.HCD As tb1_HCD"
        SQL += ",tb1.TCD As tb1_TCD"
        SQL += ",tb1.TNM As tb1_TNM"
        SQL += ",tb1.HNM As tb1_HNM"
        SQL += " from 保険者マスタ As tb1 "
        SQL += "  where tb1.TCD=" & wTCDP
        SQL += "    and   tb1.HCD=" & wHCDP

        産CNT1出 = False

        'CSVオープン
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is created or overwritten before the query runs; swMsg records that the writer
        ' still has to be closed.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)

        swMsg = True

        Try

            ' OUTCNT is reset on each call, and the Finally block uses it to decide between
            ' deleting the file and adding to CHKCNT.
            OUTCNT = 0

            dtmpmst = DBC.ExecuteSql2(SQL)

            If dtmpmst.HasRows Then
                'データ取得
                Do While (dtmpmst.Read())

                    ' With Option Strict Off, pﾈﾝﾄﾞ is converted to a Date here; only its
                    ' two-digit year is used, in the control key.
                    Dim wFDATE As Date = pﾈﾝﾄﾞ

                    Dim wOLDHCD As String
                    ' OLDHCD is used when it is not null and its numeric value is not zero;
                    ' otherwise HCD is used.
                    wOLDHCD = If(Not IsDBNull(dtmpmst("tb1_OLDHCD")), If(Val(dtmpmst("tb1_OLDHCD")) <> 0, dtmpmst("tb1_OLDHCD"), dtmpmst("tb1_HCD")), dtmpmst("tb1_HCD"))

                    Dim wTNM As String
                    Dim wHNM As String

                    wTNM = Convert.ToString(dtmpmst("tb1_TNM"))
                    wHNM = Convert.ToString(dtmpmst("tb1_HNM"))


                    'ファイル明細出力
                    Dim v1, v2, v3, v4, v5 As String


                    ' All five lookups filter on the year text, the prefecture code and the row's
                    ' HCD, not the OLDHCD chosen above.
                    v1 = Me.Refer("様式2S", "省令8条", "年度='" & wNENDO & "' AND 都道府県番号=" & wTCDP & " AND 保険者番号=" & dtmpmst("tb1_HCD"))
                    v2 = Me.Refer("様式2S", "S017", "年度='" & wNENDO & "' AND 都道府県番号=" & wTCDP & " AND 保険者番号=" & dtmpmst("tb1_HCD"))
                    v3 = Me.Refer("様式2S", "S018", "年度='" & wNENDO & "' AND 都道府県番号=" & wTCDP & " AND 保険者番号=" & dtmpmst("tb1_HCD"))
                    v4 = Me.Refer("様式2S", "S020", "年度='" & wNENDO & "' AND 都道府県番号=" & wTCDP & " AND 保険者番号=" & dtmpmst("tb1_HCD"))
                    v5 = Me.Refer("様式2S", "S021", "年度='" & wNENDO & "' AND 都道府県番号=" & wTCDP & " AND 保険者番号=" & dtmpmst("tb1_HCD"))

                    wRec = ""
                    ' The key is CTL01, the two-digit year, the prefecture code padded to two
                    ' digits, and the insurer code padded to three. For example, prefecture 5 and
                    ' code 12 give CTL01 + yy + 05 + 012. Val turns non-numeric text into 0.
                    wRec += """" & "CTL01" & wFDATE.ToString("yy") & (Val(dtmpmst("tb1_TCD"))).ToString("00") & (Val(wOLDHCD)).ToString("000") & """"                          '制御キー
                    wRec += "," & (Val(dtmpmst("tb1_TCD"))).ToString("00")                                              '都道府県番号
                    wRec += "," & (Val(wOLDHCD)).ToString("000")                                                        '保険者番号
                    ' Each text field is wrapped in double quotes, and a value of a single space
                    ' is written as empty.
                    wRec += ",""" & If((IsDBNull(wTNM) Or wTNM = " "), "", wTNM) & """"                                 '都道府県
                    wRec += ",""" & If((IsDBNull(wHNM) Or wHNM = " "), "", wHNM) & """"                                 '保険者

                    wRec += ",""" & If((IsDBNull(v1) Or v1 = " "), "", v1) & """"                                       '省令8条
                    wRec += ",""" & If((IsDBNull(v2) Or v2 = " "), "", v2) & """"                                       'S017
                    wRec += ",""" & If((IsDBNull(v3) Or v3 = " "), "", v3) & """"                                       'S018
                    wRec += ",""" & If((IsDBNull(v4) Or v4 = " "), "", v4) & """"                                       'S020
                    wRec += ",""" & If((IsDBNull(v5) Or v5 = " "), "", v5) & """"                                       'S021


                    ' The whole line goes through CNM_CUT before it is written.
                    sw.WriteLine(CNM_CUT(wRec))

                    ' OUTCNT counts the lines written in this call.
                    OUTCNT += 1

                Loop

            End If

            ' The writer is closed here on success, and swMsg is cleared so the Finally block does
            ' not close it again.
            sw.Close()
            swMsg = False

            産CNT1出 = True
        Catch ex As Exception
            ' Wraps the error with the method name; the Finally block below still runs.
            Throw New Exception("産CNT1出 " + ex.Message, ex)
        Finally
            ' The Finally block runs on success and on failure: it closes the reader, and it
            ' closes the writer if it was left open.
            If dtmpmst IsNot Nothing Then
                dtmpmst.Close()
            End If
            ' swMsg is still True only when an exception happened before the normal close.
            If swMsg = True Then
                sw.Close()
            End If
            ' A file with no lines is deleted. Otherwise this call's count is added to CHKCNT,
            ' including lines written before a failure.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
        End Try
    End Function


End Class
