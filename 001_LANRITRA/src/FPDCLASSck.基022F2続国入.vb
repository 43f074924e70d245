' Moves 様式22 form data between CSV files, two-dimensional work arrays and the database.
' 基022F32国WKIN appends each record of a Shift_JIS CSV file as a new column of 様式22HF32WK, placing
' selected fields into fixed rows and leaving row 3 blank. 基022F32国WK_DIV then writes a division
' code into every blank row 3, so the two are called in that order for each file. 基022F2続国入 walks
' the columns of 様式22HF2WK and, for each prefecture/insurer pair that passes a CONTL lookup and
' whose row 3 is 2, sends one UPDATE of 様式22HF2N keyed by year, prefecture and insurer. 整数リテラル and
' 文字リテラル turn array text into SQL literals for those statements, and Option Strict Off lets string
' cells be compared with numbers by late-bound conversion.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports LANRITRA.ModHENSYU
Imports LANRITRA.COMMON
Imports LANRITRA.ConstCls
Imports LANRITRA.ModHOSYU

Partial Public Class FPDCLASSck

#Region "【基本015:様式22HF2】処理"

    ''' <summary>
    ''' 様式22HF2 全ての被保険者単位 国保連TEMPインポート（削除-SELECT）
    ''' </summary>
    ''' <param name="pﾈﾝﾄﾞ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function 基022F2続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基022F2続国入 = False
        ' Builds and runs one UPDATE per qualifying column of 様式22HF2WK, where row 1 holds the
        ' prefecture and row 2 the insurer. Returns False only when the array is Nothing and True
        ' once the loop ends; any other failure throws. pﾈﾝﾄﾞ must parse as a date, because the
        ' CONTL lookup reformats it with Date.Parse, while the WHERE clause of the UPDATE uses it
        ' exactly as given.
        Dim strSQL As String
        Dim nRet As Integer

        Try
            ' With no data loaded, the method reports failure without touching the database.
            If 様式22HF2WK Is Nothing Then
                基022F2続国入 = False
                Exit Function
            End If

            strSQL = ""
            ' Columns are records. The first column whose row 0 is Nothing or whose row 1 is empty
            ' ends the scan, so later columns are never processed even if they are filled.
            For rc As Integer = 0 To 様式22HF2WK.GetLength(1) - 1   '始めはレセプトデータの分のみ
                If 様式22HF2WK(0, rc) Is Nothing OrElse 様式22HF2WK(1, rc) = "" Then Exit For
                If 様式22HF2WK(0, rc) IsNot Nothing Then

                    ' Both operands of And are evaluated, so the CONTL lookup runs for every
                    ' scanned column. Row 3 is compared with the number 2 by late-bound
                    ' conversion: "2" matches, but text that cannot convert to a number throws and
                    ' fails the whole call. 整数リテラル throws FormatException if row 1 or row 2 is not
                    ' an integer.
                    If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" & " AND TCD=" & 整数リテラル(様式22HF2WK(1, rc)) & " AND HCD=" & 整数リテラル(様式22HF2WK(2, rc)), 0) = 1 And 様式22HF2WK(3, rc) = 2 Then  '※１．2重取込み不可 県単一 CONTLに該当の都道府県*市町村あり and マスタ化区分=2：システム管理下

                        Dim IJDT As String
                        Dim strSET As String

                        ' IJDT holds the separator placed before each SET item. It is empty before
                        ' the first item and a comma after that, so the list never starts with a
                        ' comma.
                        IJDT = ""
                        strSQL = ""
                        strSQL = strSQL & "UPDATE 様式22HF2N"
                        strSQL = strSQL & "   SET "
                        ' Numeric columns go through Val, which gives 0 for empty text and stops
                        ' at the first character it cannot read; for example, Val("1,234") gives
                        ' 1.
                        strSQL = strSQL & IJDT & "H001 = " & Val(様式22HF2WK(4, rc))  'FROM'YYYY'
                        strSET = "," : IJDT = strSET

                        ' Text columns H01001–H01009 take rows 5–13, with single quotes doubled by
                        ' 文字リテラル, so O'K becomes 'O''K' inside the statement.
                        strSQL = strSQL & IJDT & "H01001 = '" & 文字リテラル(様式22HF2WK(5, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01002 = '" & 文字リテラル(様式22HF2WK(6, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01003 = '" & 文字リテラル(様式22HF2WK(7, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01004 = '" & 文字リテラル(様式22HF2WK(8, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01005 = '" & 文字リテラル(様式22HF2WK(9, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01006 = '" & 文字リテラル(様式22HF2WK(10, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01007 = '" & 文字リテラル(様式22HF2WK(11, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01008 = '" & 文字リテラル(様式22HF2WK(12, rc)) & "'"
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H01009 = '" & 文字リテラル(様式22HF2WK(13, rc)) & "'"
                        strSET = "," : IJDT = strSET

                        ' Each group of nine columns, H0xx01–H0xx09, reads nine consecutive rows:
                        ' H056 from 59–67, H057 from 68–76, H058 from 77–85, H059 from 86–94 and
                        ' H060 from 95–103. Rows 14–58 and 104–198 are not written by this
                        ' statement.
                        strSQL = strSQL & IJDT & "H05601 = " & Val(様式22HF2WK(59, rc)) '65に
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05602 = " & Val(様式22HF2WK(60, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05603 = " & Val(様式22HF2WK(61, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05604 = " & Val(様式22HF2WK(62, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05605 = " & Val(様式22HF2WK(63, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05606 = " & Val(様式22HF2WK(64, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05607 = " & Val(様式22HF2WK(65, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05608 = " & Val(様式22HF2WK(66, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05609 = " & Val(様式22HF2WK(67, rc))
                        strSET = "," : IJDT = strSET

                        strSQL = strSQL & IJDT & "H05701 = " & Val(様式22HF2WK(68, rc)) '66に
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05702 = " & Val(様式22HF2WK(69, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05703 = " & Val(様式22HF2WK(70, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05704 = " & Val(様式22HF2WK(71, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05705 = " & Val(様式22HF2WK(72, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05706 = " & Val(様式22HF2WK(73, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05707 = " & Val(様式22HF2WK(74, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05708 = " & Val(様式22HF2WK(75, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05709 = " & Val(様式22HF2WK(76, rc))
                        strSET = "," : IJDT = strSET

                        strSQL = strSQL & IJDT & "H05801 = " & Val(様式22HF2WK(77, rc)) '67に
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05802 = " & Val(様式22HF2WK(78, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05803 = " & Val(様式22HF2WK(79, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05804 = " & Val(様式22HF2WK(80, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05805 = " & Val(様式22HF2WK(81, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05806 = " & Val(様式22HF2WK(82, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05807 = " & Val(様式22HF2WK(83, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05808 = " & Val(様式22HF2WK(84, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05809 = " & Val(様式22HF2WK(85, rc))
                        strSET = "," : IJDT = strSET

                        strSQL = strSQL & IJDT & "H05901 = " & Val(様式22HF2WK(86, rc)) '68に
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05902 = " & Val(様式22HF2WK(87, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05903 = " & Val(様式22HF2WK(88, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05904 = " & Val(様式22HF2WK(89, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05905 = " & Val(様式22HF2WK(90, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05906 = " & Val(様式22HF2WK(91, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05907 = " & Val(様式22HF2WK(92, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05908 = " & Val(様式22HF2WK(93, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H05909 = " & Val(様式22HF2WK(94, rc))
                        strSET = "," : IJDT = strSET

                        strSQL = strSQL & IJDT & "H06001 = " & Val(様式22HF2WK(95, rc)) '71に
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06002 = " & Val(様式22HF2WK(96, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06003 = " & Val(様式22HF2WK(97, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06004 = " & Val(様式22HF2WK(98, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06005 = " & Val(様式22HF2WK(99, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06006 = " & Val(様式22HF2WK(100, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06007 = " & Val(様式22HF2WK(101, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06008 = " & Val(様式22HF2WK(102, rc))
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H06009 = " & Val(様式22HF2WK(103, rc))
                        strSET = "," : IJDT = strSET

                        ' The five H0xxI columns come from rows 199–203, one row per group, in the
                        ' same order as the groups above.
                        strSQL = strSQL & IJDT & "H056I = " & Val(様式22HF2WK(199, rc)) '059Iに
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H057I = " & Val(様式22HF2WK(200, rc)) '060Iに
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H058I = " & Val(様式22HF2WK(201, rc)) '061Iに
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H059I = " & Val(様式22HF2WK(202, rc)) '062Iに
                        strSET = "," : IJDT = strSET
                        strSQL = strSQL & IJDT & "H060I = " & Val(様式22HF2WK(203, rc)) '063Iに
                        strSET = "," : IJDT = strSET

                        ' The WHERE clause targets the year/prefecture/insurer pair that passed
                        ' the CONTL check. If no row matches, nothing changes, and the count
                        ' returned into nRet is not examined.
                        strSQL = strSQL & " WHERE "
                        ' 年度 is compared with pﾈﾝﾄﾞ as written, not in the yyyyMMdd form used for
                        ' CONTL.
                        strSQL = strSQL & "年度 = '" & 文字リテラル(pﾈﾝﾄﾞ) & "'"
                        strSQL = strSQL & " AND 都道府県番号 = " & 整数リテラル(様式22HF2WK(1, rc))
                        strSQL = strSQL & " AND 保険者番号 = " & 整数リテラル(様式22HF2WK(2, rc))

                        ' Each column's statement is sent on its own as soon as it is built,
                        ' before the next column is examined.
                        nRet = DBC.ExecuteSql5(strSQL)

                    End If

                End If
            Next rc

            基022F2続国入 = True
        Catch ex As Exception
            ' Any failure, including a bad date, a non-integer key or a database error, is
            ' rethrown with the method name prefixed and the original kept as InnerException.
            Throw New Exception("基022F2続国入 " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Checks that a key is a whole number and returns it in canonical invariant-culture form.
    ''' NumberStyles.Integer allows surrounding white space and a leading sign, so " 007" becomes
    ''' "7" and "+12" becomes "12". Inputs such as "12.0", "", Nothing or a value outside the Long
    ''' range make TryParse fail and throw FormatException.
    ''' </summary>
    Private Function 整数リテラル(ByVal pVal As String) As String
        Dim n As Long
        If Not Long.TryParse(pVal, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, n) Then
            Throw New FormatException("数値ではありません: " & pVal)
        End If
        Return n.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Prepares text for a quoted SQL literal: Nothing becomes empty text and every single quote is
    ''' doubled. The caller supplies the surrounding quotes.
    ''' </summary>
    Private Function 文字リテラル(ByVal pVal As String) As String
        If pVal Is Nothing Then Return ""
        Return pVal.Replace("'", "''")
    End Function

#End Region

#Region "【基本016:様式22HF32】処理"

    ''' <summary>
    ''' 様式22HF32 続国民健康保険団体連合会独自余白 国保連TEMPインポート（INSERT）
    ''' </summary>
    ''' <param name="gFILE"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function 基022F32国WKIN(ByVal gFILE As String) As Boolean

        基022F32国WKIN = False
        ' Returns True when at least one record was read and False when the file is missing or has
        ' no records; read errors throw. NCNT counts records from -1, so it is 0 after the first
        ' record. NRCP is the column where this file's first record lands, so every record is
        ' stored at column NCNT + NRCP.
        Dim NCNT As Integer = -1
        Dim NRCP As Integer = 0
        Dim strIN() As String
        Dim muRDR As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            ' A missing file leaves 様式22HF32WK untouched.
            If Not File.Exists(gFILE) Then
                基022F32国WKIN = False
                Exit Function
            Else

                ' Code page 932 is Shift_JIS. TextFieldParser splits each line on commas and, by
                ' default, treats double-quoted fields as single fields.
                Dim objEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                muRDR = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, objEnc)
                muRDR.TextFieldType = FileIO.FieldType.Delimited
                muRDR.SetDelimiters(",")

                If 様式22HF32WK Is Nothing Then
                    ' On a first load the array gets 301 rows and one column, and the first record
                    ' fills that column without growing the array.
                    ReDim 様式22HF32WK(300, 0)
                    NRCP = 0
                Else
                    ' One column is added up front for the first record. With 5 existing rows the
                    ' array grows to 6 and NRCP is 5, so the first record goes to row 5. If the
                    ' file has no records, this added row is given back after the loop.
                    ReDim Preserve 様式22HF32WK(300, 様式22HF32WK.GetLength(1))
                    NRCP = 様式22HF32WK.GetLength(1) - 1
                End If

                ' Each CSV line becomes one new column. ReDim Preserve can change only the last
                ' dimension, which is why records are stored as columns and fields as rows.
                While (Not muRDR.EndOfData)

                    strIN = muRDR.ReadFields

                    Dim NowData(499) As String
                    NowData = Nothing

                    ' NowData ends up with 501 cells, 0–500. Only cells 0–499 are filled, so
                    ' fields past index 499 are dropped and missing fields read as empty text.
                    ReDim NowData(500)
                    For ix As Integer = 0 To 499
                        If ix <= strIN.Length - 1 Then
                            ' Commas, single quotes and semicolons are stripped from every field
                            ' before mapping; for example, a quoted field 1,000 becomes 1000.
                            NowData(ix) = strIN(ix).Replace(",", "").Replace("'", "").Replace(";", "")
                        Else
                            NowData(ix) = ""
                        End If
                    Next ix

                    NCNT = NCNT + 1

                    ' The first record reuses the column prepared before the loop, and each later
                    ' record adds one column at the end.
                    If NCNT > 0 Then
                        ReDim Preserve 様式22HF32WK(300, 様式22HF32WK.GetLength(1))
                    End If
                    ' All 301 rows of the new column are set to empty text, so rows the mapping
                    ' skips, including row 0 and division row 3, hold "" rather than Nothing. The
                    ' mapping puts fields 1 and 2 into rows 1 and 2. It then takes four blocks of
                    ' eight fields, starting at fields 12, 29, 46 and 63 (17 apart), into rows
                    ' 4–7, 67–70, 76–79, 85–88 and 94–109, and puts field 71 into row 110. Each
                    ' value is TrimEnd-ed and has its double quotes removed.
                    For ix As Integer = 0 To 様式22HF32WK.GetLength(0) - 1
                        様式22HF32WK(ix, NCNT + NRCP) = ""
                    Next ix

                    様式22HF32WK(1, NCNT + NRCP) = NowData(1).TrimEnd.Replace(Chr(&H22), "")   '1 都道府県番号
                    様式22HF32WK(2, NCNT + NRCP) = NowData(2).TrimEnd.Replace(Chr(&H22), "")    '2 保険者番号
                    ' F3は一旦CLEAR 
                    様式22HF32WK(4, NCNT + NRCP) = NowData(12).TrimEnd.Replace(Chr(&H22), "")                      'Ｆ3 胃カメラ（併用）
                    '                                          TrimEnd:後ろの半角2文字分｛"＋スラッシュ＋"｝を除く
                    様式22HF32WK(67, NCNT + NRCP) = NowData(13).TrimEnd.Replace(Chr(&H22), "")  'Ｆ445 点数12歳未満
                    様式22HF32WK(76, NCNT + NRCP) = NowData(14).TrimEnd.Replace(Chr(&H22), "")  'Ｆ454 点数6歳未満
                    様式22HF32WK(85, NCNT + NRCP) = NowData(15).TrimEnd.Replace(Chr(&H22), "")  'Ｆ463 点数37歳以上
                    様式22HF32WK(94, NCNT + NRCP) = NowData(16).TrimEnd.Replace(Chr(&H22), "")  'Ｆ473 点数治療Ⅱ部位
                    様式22HF32WK(98, NCNT + NRCP) = NowData(17).TrimEnd.Replace(Chr(&H22), "")  'Ｆ477 点数その他１
                    様式22HF32WK(102, NCNT + NRCP) = NowData(18).TrimEnd.Replace(Chr(&H22), "")  'Ｆ482 点数その他２
                    様式22HF32WK(106, NCNT + NRCP) = NowData(19).TrimEnd.Replace(Chr(&H22), "")  'Ｆ486 点数その他３

                    様式22HF32WK(5, NCNT + NRCP) = NowData(29).TrimEnd.Replace(Chr(&H22), "")                      'Ｆ5 胃カメラ（併用）
                    '                                          TrimEnd:後ろの半角2文字分｛"＋スラッシュ＋"｝を除く
                    様式22HF32WK(68, NCNT + NRCP) = NowData(30).TrimEnd.Replace(Chr(&H22), "")  'Ｆ446 点数12歳未満
                    様式22HF32WK(77, NCNT + NRCP) = NowData(31).TrimEnd.Replace(Chr(&H22), "")  'Ｆ455 点数6歳未満
                    様式22HF32WK(86, NCNT + NRCP) = NowData(32).TrimEnd.Replace(Chr(&H22), "")  'Ｆ464 点数37歳以上
                    様式22HF32WK(95, NCNT + NRCP) = NowData(33).TrimEnd.Replace(Chr(&H22), "")  'Ｆ474 点数治療Ⅱ部位
                    様式22HF32WK(99, NCNT + NRCP) = NowData(34).TrimEnd.Replace(Chr(&H22), "")  'Ｆ478 点数その他１
                    様式22HF32WK(103, NCNT + NRCP) = NowData(35).TrimEnd.Replace(Chr(&H22), "")  'Ｆ483 点数その他２
                    様式22HF32WK(107, NCNT + NRCP) = NowData(36).TrimEnd.Replace(Chr(&H22), "")  'Ｆ487 点数その他３

                    様式22HF32WK(6, NCNT + NRCP) = NowData(46).TrimEnd.Replace(Chr(&H22), "")                      'Ｆ6 胃カメラ（併用）
                    '                                          TrimEnd:後ろの半角2文字分｛"＋スラッシュ＋"｝を除く
                    様式22HF32WK(69, NCNT + NRCP) = NowData(47).TrimEnd.Replace(Chr(&H22), "")  'Ｆ447 点数12歳未満
                    様式22HF32WK(78, NCNT + NRCP) = NowData(48).TrimEnd.Replace(Chr(&H22), "")  'Ｆ456 点数6歳未満
                    様式22HF32WK(87, NCNT + NRCP) = NowData(49).TrimEnd.Replace(Chr(&H22), "")  'Ｆ465 点数37歳以上
                    様式22HF32WK(96, NCNT + NRCP) = NowData(50).TrimEnd.Replace(Chr(&H22), "")  'Ｆ475 点数治療Ⅱ部位
                    様式22HF32WK(100, NCNT + NRCP) = NowData(51).TrimEnd.Replace(Chr(&H22), "")  'Ｆ479 点数その他１
                    様式22HF32WK(104, NCNT + NRCP) = NowData(52).TrimEnd.Replace(Chr(&H22), "")  'Ｆ484 点数その他２
                    様式22HF32WK(108, NCNT + NRCP) = NowData(53).TrimEnd.Replace(Chr(&H22), "")  'Ｆ488 点数その他３

                    様式22HF32WK(7, NCNT + NRCP) = NowData(63).TrimEnd.Replace(Chr(&H22), "")                      'Ｆ7 胃カメラ（併用）
                    '                                          TrimEnd:後ろの半角2文字分｛"＋スラッシュ＋"｝を除く
                    様式22HF32WK(70, NCNT + NRCP) = NowData(64).TrimEnd.Replace(Chr(&H22), "")  'Ｆ448 点数12歳未満
                    様式22HF32WK(79, NCNT + NRCP) = NowData(65).TrimEnd.Replace(Chr(&H22), "")  'Ｆ457 点数6歳未満
                    様式22HF32WK(88, NCNT + NRCP) = NowData(66).TrimEnd.Replace(Chr(&H22), "")  'Ｆ466 点数37歳以上
                    様式22HF32WK(97, NCNT + NRCP) = NowData(67).TrimEnd.Replace(Chr(&H22), "")  'Ｆ476 点数治療Ⅱ部位
                    様式22HF32WK(101, NCNT + NRCP) = NowData(68).TrimEnd.Replace(Chr(&H22), "")  'Ｆ480 点数その他１
                    様式22HF32WK(105, NCNT + NRCP) = NowData(69).TrimEnd.Replace(Chr(&H22), "")  'Ｆ485 点数その他２
                    様式22HF32WK(109, NCNT + NRCP) = NowData(70).TrimEnd.Replace(Chr(&H22), "")  'Ｆ489 点数その他３

                    様式22HF32WK(110, NCNT + NRCP) = NowData(71).TrimEnd.Replace(Chr(&H22), "")  'Ｇ1 計1：胃カメラ（併用）
                    '                                          TrimEnd:後ろの半角2文字分｛"＋スラッシュ＋"｝を除く

                End While

                ' With no records, the column added before the loop is removed again. On a first
                ' load NRCP is 0, so the array ends with zero columns rather than being Nothing.
                If NCNT < 0 Then ReDim Preserve 様式22HF32WK(300, NRCP - 1)
                muRDR.Close()

                If NCNT >= 0 Then
                    基022F32国WKIN = True
                Else
                    基022F32国WKIN = False
                End If

            End If

        Catch ex As Exception
            ' Wraps any failure with the method name and keeps the original as InnerException; the
            ' Finally block still closes the reader.
            Throw New Exception("基022F32国WKIN " & ex.Message, ex)
        Finally
            If muRDR IsNot Nothing Then muRDR.Close()
        End Try

    End Function

    ''' <summary>
    ''' 様式22HF32 区分に応じ、WKテーブルの項目格納（INSERT）
    ''' </summary>
    ''' <param name="gDIV">区分</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function 基022F32国WK_DIV(ByVal gDIV As String) As Boolean

        基022F32国WK_DIV = False

        ' Fills in the division code for columns that do not yet have one: any column whose row 3
        ' is empty gets gDIV, and columns that already carry a division keep it. Calling this
        ' after each 基022F32国WKIN therefore tags that file's records with their own division. If
        ' 様式22HF32WK is Nothing, the failure is wrapped and thrown.
        Try

            For rc As Integer = 0 To 様式22HF32WK.GetLength(1) - 1
                ' VB string equality treats Nothing as equal to "", so a row 3 holding Nothing is
                ' filled too.
                If 様式22HF32WK(3, rc) = "" Then
                    様式22HF32WK(3, rc) = gDIV
                End If
            Next rc

            基022F32国WK_DIV = True

        Catch ex As Exception
            Throw New Exception("基022F32国WK_DIV " & ex.Message, ex)
        End Try

    End Function


#End Region

End Class
