' Loads Shift-JIS comma-separated files into the shared two-dimensional work arrays 入力WK and
' CONTLWK, writes a per-row value from CONTL into the 算定省令 table, resets the selection flags in
' CONTL, and exports one CTL01 line per matching 保険者マスタ row. All arrays are indexed (column, row):
' the first dimension holds 301 fields, and each import grows the second dimension by one row per
' record, appending after any rows already present. FD算定更 acts only on CONTL rows whose column 106
' equals 1, while NET選択 sets that column to 0 in every row, so flags must be set again between the
' two calls. 未CNT1出 writes the quoted CTL01 layout that 未CNT1入 reads back.
Option Explicit On

Imports ELNORIX.ClassCHCO
Imports System.Data.Odbc
Imports ELNORIX.ClassMTH
Imports System.Text
Imports System.IO

Imports System.Security


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Appends every record of gFILE to 入力WK, keeping fields 0 to 25 and blanking columns 26 to
    ''' 300. It returns False when the file is missing or holds no records, and True otherwise. Each
    ''' call continues after the rows already in 入力WK, so calling it for several files stacks their
    ''' records in call order.
    ''' </summary>
    Public Function FD市IN(ByVal gFILE As String) As Boolean
        Dim dmy_Flag As Boolean = False
        Dim tf As FileIO.TextFieldParser = Nothing

        Try
            If Not File.Exists(gFILE) Then
                Return False
            End If
            Dim rec As Integer = -1
            Dim xlsRec As Integer = 0

            ' Code page 932 is Shift-JIS, so the file is decoded as Shift-JIS text.
            Dim sjisEnc As System.Text.Encoding = Encoding.GetEncoding(932)

            tf = New FileIO.TextFieldParser(gFILE, sjisEnc)

            tf.TextFieldType = FileIO.FieldType.Delimited
            tf.SetDelimiters(",")

            ' xlsRec is the index of the first row this call fills. A new array starts with one
            ' row at index 0, and an existing array gets one extra row that xlsRec points at. For
            ' example, an array with 3 rows (0 to 2) grows to 4, and the first record lands in row
            ' 3. That extra row stays, with its entries left Nothing, even if the file yields no
            ' records.
            If 入力WK Is Nothing Then
                ReDim 入力WK(300, 0)
                xlsRec = 0
            Else
                ReDim Preserve 入力WK(300, 入力WK.GetLength(1))
                xlsRec = 入力WK.GetLength(1) - 1
            End If

            While Not tf.EndOfData

                ' ReadFields returns one record's fields. The loop below copies at most 500 of
                ' them and pads the rest with empty strings, so fixed indexes such as buff(25)
                ' never fall outside a short record.
                Dim xlsbuff As String() = tf.ReadFields() '1行読み込み

                'カンマをブランクに置き換え
                Dim buff(500) As String
                For i As Integer = 0 To 499
                    If i <= xlsbuff.Length - 1 Then
                        ' Commas (which can only remain inside quoted fields), single quotes and
                        ' semicolons are removed from every field, so a quoted field 1,234 becomes
                        ' 1234.
                        buff(i) = xlsbuff(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        buff(i) = ""
                    End If
                Next

                ' rec counts the records read in this call, starting at -1. The first record
                ' reuses the row prepared above and each later record grows the array by one, so
                ' record rec goes to row rec + xlsRec.
                rec = rec + 1
                If rec > 0 Then
                    ReDim Preserve 入力WK(300, 入力WK.GetLength(1))
                End If

                ' Every column of the row is first reset to an empty string, so columns 26 to 300
                ' end up empty rather than Nothing.
                For ii As Integer = 0 To 入力WK.GetLength(0) - 1
                    入力WK(ii, rec + xlsRec) = ""
                Next

                入力WK(0, rec + xlsRec) = buff(0).TrimEnd.Replace("""", "")
                入力WK(1, rec + xlsRec) = buff(1).TrimEnd.Replace("""", "")
                入力WK(2, rec + xlsRec) = buff(2).TrimEnd.Replace("""", "")
                入力WK(3, rec + xlsRec) = buff(3).TrimEnd.Replace("""", "")
                入力WK(4, rec + xlsRec) = buff(4).TrimEnd.Replace("""", "")
                入力WK(5, rec + xlsRec) = buff(5).TrimEnd.Replace("""", "")
                入力WK(6, rec + xlsRec) = buff(6).TrimEnd.Replace("""", "")
                入力WK(7, rec + xlsRec) = buff(7).TrimEnd.Replace("""", "")
                入力WK(8, rec + xlsRec) = buff(8).TrimEnd.Replace("""", "")
                入力WK(9, rec + xlsRec) = buff(9).TrimEnd.Replace("""", "")
                入力WK(10, rec + xlsRec) = buff(10).TrimEnd.Replace("""", "")
                入力WK(11, rec + xlsRec) = buff(11).TrimEnd.Replace("""", "")
                入力WK(12, rec + xlsRec) = buff(12).TrimEnd.Replace("""", "")
                入力WK(13, rec + xlsRec) = buff(13).TrimEnd.Replace("""", "")
                入力WK(14, rec + xlsRec) = buff(14).TrimEnd.Replace("""", "")
                入力WK(15, rec + xlsRec) = buff(15).TrimEnd.Replace("""", "")
                入力WK(16, rec + xlsRec) = buff(16).TrimEnd.Replace("""", "")
                入力WK(17, rec + xlsRec) = buff(17).TrimEnd.Replace("""", "")
                入力WK(18, rec + xlsRec) = buff(18).TrimEnd.Replace("""", "")
                入力WK(19, rec + xlsRec) = buff(19).TrimEnd.Replace("""", "")
                入力WK(20, rec + xlsRec) = buff(20).TrimEnd.Replace("""", "")
                入力WK(21, rec + xlsRec) = buff(21).TrimEnd.Replace("""", "")
                入力WK(22, rec + xlsRec) = buff(22).TrimEnd.Replace("""", "")
                入力WK(23, rec + xlsRec) = buff(23).TrimEnd.Replace("""", "")
                入力WK(24, rec + xlsRec) = buff(24).TrimEnd.Replace("""", "")
                入力WK(25, rec + xlsRec) = buff(25).TrimEnd.Replace("""", "")

            End While
            tf.Close()

            ' True means at least one record was appended; an existing but empty file gives False.
            If rec >= 0 Then
                Dmy_Flag = True
            End If

            Return Dmy_Flag

        Catch ex As System.Exception
            ' Errors are rethrown with the method name prefixed and the original kept as
            ' InnerException, so callers can see which import failed.
            Throw New System.Exception("FD市IN " & ex.Message, ex)
        Finally
            ' Closing again here covers the exception path; on a normal exit the parser was
            ' already closed above.
            If tf IsNot Nothing Then tf.Close()
        End Try

    End Function
    ''' <summary>
    ''' For each used CONTL row whose column 106 equals 1, stores column 105 into the 算定省令 column
    ''' chosen by gDIV (T 追加, K 基盤, J 事業, H 変更, M 未就). It updates the row keyed by year, TCD and
    ''' HCD, or inserts one if the update reports no rows. Returns False only when CONTL is Nothing;
    ''' otherwise it returns True or throws.
    ''' </summary>
    Public Function FD算定更(ByVal gDIV As String) As Boolean
        Dim dmy_Flag As Boolean = False

        Try
            If CONTL Is Nothing Then
                Return dmy_Flag
            End If
            Dim SQLStr As String = ""
            Dim 年度 As String
            Dim 旧年度 As String

            For I = 0 To CONTL.GetLength(1) - 1
                ' Rows are processed in order up to the first row with an empty or Nothing column
                ' 0; anything after that gap is ignored.
                If CONTL(0, I) Is Nothing OrElse CONTL(0, I) = "" Then
                    Exit For
                End If
                旧年度 = CONTL(1, I)
                年度 = Date.Parse(旧年度.Substring(0, 4) & "/" & 旧年度.Substring(4, 2) & "/" & 旧年度.Substring(6, 2))
                ' CDbl makes the flag comparison numeric, so text such as 1 or 1.0 matches. An
                ' empty or non-numeric value in column 106 throws and ends the loop through the
                ' Catch.
                If CDbl(CONTL(106, I)) = 1 Then
                    ' Doubling single quotes keeps the value a valid SQL string literal; for
                    ' example, a'b becomes a''b.
                    Dim 更新値 As String = Replace(CONTL(105, I), "'", "''")
                    SQLStr = ""
                    SQLStr = SQLStr & "UPDATE 算定省令"
                    SQLStr = SQLStr & "   SET "
                    ' Only these five codes add a column to the SET clause, so gDIV has to be one
                    ' of T, K, J, H or M.
                    If gDIV = "T" Then
                        SQLStr = SQLStr & "追加 = '" & 更新値 & "'"
                    End If
                    If gDIV = "K" Then
                        SQLStr = SQLStr & "基盤 = '" & 更新値 & "'"
                    End If
                    If gDIV = "J" Then
                        SQLStr = SQLStr & "事業 = '" & 更新値 & "'"
                    End If
                    If gDIV = "H" Then
                        SQLStr = SQLStr & "変更 = '" & 更新値 & "'"
                    End If
                    If gDIV = "M" Then
                        SQLStr = SQLStr & "未就 = '" & 更新値 & "'"
                    End If

                    SQLStr = SQLStr & " WHERE "
                    SQLStr = SQLStr & "NENDO = '" & 年度 & "'"
                    ' Val turns the code text into a number, so leading zeros do not matter: 013
                    ' and 13 both match TCD 13. Non-numeric text gives 0.
                    SQLStr = SQLStr & " AND TCD = " & Val(CONTL(2, I))
                    SQLStr = SQLStr & " AND HCD = " & Val(CONTL(3, I))

                    ' The UPDATE runs first, and its return value decides whether a row has to be
                    ' created.
                    Dim r As Integer = Me.DBC.ExecuteSql5(SQLStr)

                    ' A result of zero or less is treated as no existing row for this year, TCD
                    ' and HCD, so a new row is inserted.
                    If r <= 0 Then
                        SQLStr = ""
                        SQLStr = SQLStr & "Insert Into 算定省令"
                        SQLStr = SQLStr & "  ("
                        SQLStr = SQLStr & "NENDO"
                        SQLStr = SQLStr & ",TCD"
                        SQLStr = SQLStr & ",HCD"
                        SQLStr = SQLStr & ",追加"
                        SQLStr = SQLStr & ",基盤"
                        SQLStr = SQLStr & ",事業"
                        SQLStr = SQLStr & ",変更"
                        SQLStr = SQLStr & ",未就"
                        SQLStr = SQLStr & ") Values  ("
                        SQLStr = SQLStr & " '" & 年度 & "'"
                        SQLStr = SQLStr & "," & Val(CONTL(2, I))
                        SQLStr = SQLStr & "," & Val(CONTL(3, I))
                        ' The inserted row carries the value only in the column chosen by gDIV and
                        ' empty strings in the other four. A later call with a different gDIV then
                        ' fills its own column through the UPDATE path.
                        SQLStr = SQLStr & ", '" & If(gDIV = "T", 更新値, "") & "'"
                        SQLStr = SQLStr & ", '" & If(gDIV = "K", 更新値, "") & "'"
                        SQLStr = SQLStr & ", '" & If(gDIV = "J", 更新値, "") & "'"
                        SQLStr = SQLStr & ", '" & If(gDIV = "H", 更新値, "") & "'"
                        SQLStr = SQLStr & ", '" & If(gDIV = "M", 更新値, "") & "'"
                        SQLStr = SQLStr & ")"
                        Dim IRC As Integer = Me.DBC.ExecuteSql5(SQLStr)
                    End If
                End If
            Next I
        Catch ex As System.Exception
            Throw New System.Exception("FD算定更 " & ex.Message, ex)
        End Try
        Dmy_Flag = True
        Return dmy_Flag
    End Function
    ''' <summary>
    ''' Sets column 106, the flag FD算定更 checks, to 0 in every row of CONTL, including rows after an
    ''' empty column 0. Columns 0 to 105 are assigned their own values and so keep their contents.
    ''' If CONTL is Nothing, GetLength fails and the error is rethrown with the method name.
    ''' </summary>
    Public Function NET選択() As Boolean
        Dim dmy_Flag As Boolean = False
        Try
            For I = 0 To CONTL.GetLength(1) - 1
                CONTL(0, I) = CONTL(0, I)
                CONTL(1, I) = CONTL(1, I)
                CONTL(2, I) = CONTL(2, I)
                CONTL(3, I) = CONTL(3, I)
                CONTL(4, I) = CONTL(4, I)
                CONTL(5, I) = CONTL(5, I)
                CONTL(6, I) = CONTL(6, I)
                CONTL(7, I) = CONTL(7, I)
                CONTL(8, I) = CONTL(8, I)
                CONTL(9, I) = CONTL(9, I)
                CONTL(10, I) = CONTL(10, I)
                CONTL(11, I) = CONTL(11, I)
                CONTL(12, I) = CONTL(12, I)
                CONTL(13, I) = CONTL(13, I)
                CONTL(14, I) = CONTL(14, I)
                CONTL(15, I) = CONTL(15, I)
                CONTL(16, I) = CONTL(16, I)
                CONTL(17, I) = CONTL(17, I)
                CONTL(18, I) = CONTL(18, I)
                CONTL(19, I) = CONTL(19, I)
                CONTL(20, I) = CONTL(20, I)
                CONTL(21, I) = CONTL(21, I)
                CONTL(22, I) = CONTL(22, I)
                CONTL(23, I) = CONTL(23, I)
                CONTL(24, I) = CONTL(24, I)
                CONTL(25, I) = CONTL(25, I)
                CONTL(26, I) = CONTL(26, I)
                CONTL(27, I) = CONTL(27, I)
                CONTL(28, I) = CONTL(28, I)
                CONTL(29, I) = CONTL(29, I)
                CONTL(30, I) = CONTL(30, I)
                CONTL(31, I) = CONTL(31, I)
                CONTL(32, I) = CONTL(32, I)
                CONTL(33, I) = CONTL(33, I)
                CONTL(34, I) = CONTL(34, I)
                CONTL(35, I) = CONTL(35, I)
                CONTL(36, I) = CONTL(36, I)
                CONTL(37, I) = CONTL(37, I)
                CONTL(38, I) = CONTL(38, I)
                CONTL(39, I) = CONTL(39, I)
                CONTL(40, I) = CONTL(40, I)
                CONTL(41, I) = CONTL(41, I)
                CONTL(42, I) = CONTL(42, I)
                CONTL(43, I) = CONTL(43, I)
                CONTL(44, I) = CONTL(44, I)
                CONTL(45, I) = CONTL(45, I)
                CONTL(46, I) = CONTL(46, I)
                CONTL(47, I) = CONTL(47, I)
                CONTL(48, I) = CONTL(48, I)
                CONTL(49, I) = CONTL(49, I)
                CONTL(50, I) = CONTL(50, I)
                CONTL(51, I) = CONTL(51, I)
                CONTL(52, I) = CONTL(52, I)
                CONTL(53, I) = CONTL(53, I)
                CONTL(54, I) = CONTL(54, I)
                CONTL(55, I) = CONTL(55, I)
                CONTL(56, I) = CONTL(56, I)
                CONTL(57, I) = CONTL(57, I)
                CONTL(58, I) = CONTL(58, I)
                CONTL(59, I) = CONTL(59, I)
                CONTL(60, I) = CONTL(60, I)
                CONTL(61, I) = CONTL(61, I)
                CONTL(62, I) = CONTL(62, I)
                CONTL(63, I) = CONTL(63, I)
                CONTL(64, I) = CONTL(64, I)
                CONTL(65, I) = CONTL(65, I)
                CONTL(66, I) = CONTL(66, I)
                CONTL(67, I) = CONTL(67, I)
                CONTL(68, I) = CONTL(68, I)
                CONTL(69, I) = CONTL(69, I)
                CONTL(70, I) = CONTL(70, I)
                CONTL(71, I) = CONTL(71, I)
                CONTL(72, I) = CONTL(72, I)
                CONTL(73, I) = CONTL(73, I)
                CONTL(74, I) = CONTL(74, I)
                CONTL(75, I) = CONTL(75, I)
                CONTL(76, I) = CONTL(76, I)
                CONTL(77, I) = CONTL(77, I)
                CONTL(78, I) = CONTL(78, I)
                CONTL(79, I) = CONTL(79, I)
                CONTL(80, I) = CONTL(80, I)
                CONTL(81, I) = CONTL(81, I)
                CONTL(82, I) = CONTL(82, I)
                CONTL(83, I) = CONTL(83, I)
                CONTL(84, I) = CONTL(84, I)
                CONTL(85, I) = CONTL(85, I)
                CONTL(86, I) = CONTL(86, I)
                CONTL(87, I) = CONTL(87, I)
                CONTL(88, I) = CONTL(88, I)
                CONTL(89, I) = CONTL(89, I)
                CONTL(90, I) = CONTL(90, I)
                CONTL(91, I) = CONTL(91, I)
                CONTL(92, I) = CONTL(92, I)
                CONTL(93, I) = CONTL(93, I)
                CONTL(94, I) = CONTL(94, I)
                CONTL(95, I) = CONTL(95, I)
                CONTL(96, I) = CONTL(96, I)
                CONTL(97, I) = CONTL(97, I)
                CONTL(98, I) = CONTL(98, I)
                CONTL(99, I) = CONTL(99, I)
                CONTL(100, I) = CONTL(100, I)
                CONTL(101, I) = CONTL(101, I)
                CONTL(102, I) = CONTL(102, I)
                CONTL(103, I) = CONTL(103, I)
                CONTL(104, I) = CONTL(104, I)
                CONTL(105, I) = CONTL(105, I)
                CONTL(106, I) = 0
            Next I
            dmy_Flag = True
        Catch ex As System.Exception
            Throw New System.Exception("NET選択 " & ex.Message, ex)
        End Try
        Return dmy_Flag
    End Function

    ''' <summary>
    ''' FD未CNT1入力
    ''' </summary>
    Public Function 未CNT1入(ByVal gFILE As String) As Boolean
        ' Appends to CONTLWK only the records whose first field starts with CTL01, storing that
        ' first field in column 0 and field 5 in column 6, with all other columns empty. Growth,
        ' row indexing, the extra row on an existing array and the return value follow the same
        ' rules as FD市IN.
        Dim dmy_Flag As Boolean = False
        Dim tf As FileIO.TextFieldParser = Nothing

        Try
            If Not File.Exists(gFILE) Then
                Return False
            End If
            Dim rec As Integer = -1
            Dim xlsRec As Integer = 0

            Dim sjisEnc As System.Text.Encoding = Encoding.GetEncoding(932)

            tf = New FileIO.TextFieldParser(gFILE, sjisEnc)

            tf.TextFieldType = FileIO.FieldType.Delimited
            tf.SetDelimiters(",")

            If CONTLWK Is Nothing Then
                ReDim CONTLWK(300, 0)
                xlsRec = 0
            Else
                ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                xlsRec = CONTLWK.GetLength(1) - 1
            End If

            While Not tf.EndOfData

                Dim xlsbuff As String() = tf.ReadFields() '1行読み込み

                'カンマをブランクに置き換え
                Dim buff(500) As String
                For i As Integer = 0 To 499
                    If i <= xlsbuff.Length - 1 Then
                        buff(i) = xlsbuff(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        buff(i) = ""
                    End If
                Next

                ' Quotes are removed before the prefix test, so both quoted and unquoted CTL01
                ' fields match. A first field shorter than five characters makes Substring throw,
                ' which ends the import through the Catch below. Records that fail the test
                ' consume no row.
                If buff(0).Replace("""", "").Substring(0, 5) = "CTL01" Then
                    rec = rec + 1
                    If rec > 0 Then
                        ReDim Preserve CONTLWK(300, CONTLWK.GetLength(1))
                    End If

                    For ii As Integer = 0 To CONTLWK.GetLength(0) - 1
                        CONTLWK(ii, rec + xlsRec) = ""
                    Next

                    CONTLWK(0, rec + xlsRec) = buff(0).TrimEnd.Replace("""", "")
                    ' In the layout 未CNT1出 writes, field 5 is the 省令8条 value, so a file produced
                    ' there puts that value in column 6 here.
                    CONTLWK(6, rec + xlsRec) = buff(5).TrimEnd.Replace("""", "")
                End If
            End While
            tf.Close()

            If rec >= 0 Then
                Dmy_Flag = True
            End If

            Return Dmy_Flag

        Catch ex As System.Exception
            Throw New System.Exception("未CNT1入 " & ex.Message, ex)
        Finally
            If tf IsNot Nothing Then tf.Close()
        End Try

    End Function
    ''' <summary>
    ''' 未CNT1出力
    ''' </summary>
    Public Function 未CNT1出(ByVal pPATH As String,
                            ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Writes pPATH as a Shift-JIS file with one CTL01 line per 保険者マスタ row matching the given
        ' prefecture and insurer codes, counting lines in OUTCNT. Output with no lines is deleted;
        ' otherwise OUTCNT is added to CHKCNT. The method either returns True or throws.
        Dim OdbcDr As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wstream As String = ""
        Dim WCHKSW As Boolean = False

        SQLSTR = "select "
        SQLSTR += " tb1.OLDHCD As tb1_OLDHCD"
        SQLSTR += ",tb1.HCD As tb1_HCD"
        SQLSTR += ",tb1.TCD As tb1_TCD"
        SQLSTR += ",tb1.TNM As tb1_TNM"
        SQLSTR += ",tb1.HNM As tb1_HNM"
        SQLSTR += " from 保険者マスタ As tb1 "
        ' Both codes go through Val, so they enter the SQL as numbers; for example, 013 becomes
        ' 13, and non-numeric text becomes 0.
        SQLSTR &= "  where tb1.TCD=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "    and   " &
                         "tb1.HCD=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        Dim returnCode As Boolean = False
        Dim sjisEnc As System.Text.Encoding = Encoding.GetEncoding(932)
        ' The writer is created before the Try and overwrites any existing file. If opening pPATH
        ' fails, the error propagates unwrapped and the cleanup in Finally does not run. WCHKSW
        ' records that the writer still needs closing.
        Dim DWT As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, sjisEnc)
        WCHKSW = True

        Try
            ' OUTCNT is reset on each call, so it holds only this file's count while CHKCNT
            ' accumulates across calls.
            Me.OUTCNT = 0
            OdbcDr = CType(Me.DBC.ExecuteSql2(SQLSTR), OdbcDataReader)

            If OdbcDr.HasRows Then

                Do Until OdbcDr.Read = False
                    ' pﾈﾝﾄﾞ is converted implicitly to a Date, so it must be text the current
                    ' culture can parse as a date. Only its two-digit year is used in the key
                    ' below, while the raw text is used in the Refer conditions.
                    Dim WNENDO As Date = pﾈﾝﾄﾞ
                    ' The number written out is OLDHCD when it is present and non-zero, and HCD
                    ' otherwise; the Refer lookups still key on HCD.
                    Dim WKENNO As String = If(IsDBNull(OdbcDr("tb1_OLDHCD")) = False, If(Val(OdbcDr("tb1_OLDHCD")) = 0, OdbcDr("tb1_HCD"), OdbcDr("tb1_OLDHCD")), OdbcDr("tb1_HCD"))
                    Dim WHNM As String = If(IsDBNull(OdbcDr("tb1_TNM")), "", OdbcDr("tb1_TNM").ToString())
                    Dim WHTEL As String = If(IsDBNull(OdbcDr("tb1_HNM")), "", OdbcDr("tb1_HNM").ToString())
                    ' Each of the five values comes from a separate Refer call given 様式2M, a
                    ' column name, and a condition on the year text, the numeric prefecture code
                    ' and this row's HCD.
                    Dim WKCT1 As String = Refer("様式2M", "省令8条", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND 保険者番号=" & OdbcDr("tb1_HCD"))
                    Dim WKCT2 As String = Refer("様式2M", "M017", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND 保険者番号=" & OdbcDr("tb1_HCD"))
                    Dim WKCT3 As String = Refer("様式2M", "M018", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND 保険者番号=" & OdbcDr("tb1_HCD"))
                    Dim WKCT4 As String = Refer("様式2M", "M020", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND 保険者番号=" & OdbcDr("tb1_HCD"))
                    Dim WKCT5 As String = Refer("様式2M", "M021", "年度='" & pﾈﾝﾄﾞ & "' AND 都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND 保険者番号=" & OdbcDr("tb1_HCD"))

                    wstream = ""
                    ' The first field is CTL01 followed by the two-digit year, the two-digit TCD
                    ' and the three-digit number, all inside quotes. For example, year 2023, TCD
                    ' 13 and number 5 give "CTL012313005". TCD and the number are then repeated as
                    ' unquoted, zero-padded fields.
                    wstream &= """CTL01" & WNENDO.ToString("yy") &
                               Val(OdbcDr("tb1_TCD")).ToString("00") &
                               Val(WKENNO).ToString("000") & """"
                    wstream &= "," & Val(OdbcDr("tb1_TCD")).ToString("00")
                    wstream &= "," & Val(WKENNO).ToString("000")
                    ' Text fields are always quoted, and a value that is exactly one space is
                    ' written as an empty field.
                    wstream &= ",""" & If(IsDBNull(WHNM) Or WHNM = " ", "", WHNM) & """"
                    wstream &= ",""" & If(IsDBNull(WHTEL) Or WHTEL = " ", "", WHTEL) & """"
                    wstream &= ",""" & If(IsDBNull(WKCT1) Or WKCT1 = " ", "", WKCT1) & """"

                    wstream &= ",""" & If(IsDBNull(WKCT2) Or WKCT2 = " ", "", WKCT2) & """"
                    wstream &= ",""" & If(IsDBNull(WKCT3) Or WKCT3 = " ", "", WKCT3) & """"
                    wstream &= ",""" & If(IsDBNull(WKCT4) Or WKCT4 = " ", "", WKCT4) & """"
                    wstream &= ",""" & If(IsDBNull(WKCT5) Or WKCT5 = " ", "", WKCT5) & """"

                    ' CNM_CUT is applied to the finished line before writing, and each written
                    ' line adds one to OUTCNT.
                    DWT.WriteLine(Me.CNM_CUT(wstream))
                    Me.OUTCNT += 1
                Loop
            End If
            ' Clearing WCHKSW after the normal close stops Finally from closing the writer a
            ' second time.
            DWT.Close()
            WCHKSW = False
            returnCode = True
        Catch ex As Exception
            Throw New Exception("未CNT1出 " & ex.Message, ex)
        Finally
            If WCHKSW = True Then
                DWT.Close()
            End If
            If OdbcDr IsNot Nothing Then
                OdbcDr.Close()
            End If
            ' This runs on both success and failure. With no lines written, the file is removed so
            ' no empty output remains. Otherwise the count, including any lines written before an
            ' exception, is added to CHKCNT and the file is kept.
            If Me.OUTCNT = 0 And File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                Me.CHKCNT += Me.OUTCNT
            End If
        End Try

        Return returnCode

    End Function

End Class
