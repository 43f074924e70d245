' Writes rows of the table 様式24H0 to a Shift_JIS text file as comma-separated lines, one method
' per record type from 02407 to 02412. Each method filters on one year, prefecture and insurer,
' reads its own set of H columns, and appends one line per matching row to the file at pPATH. The
' methods share the class members DBC, Refer, CNM_CUT, OUTCNT and CHKCNT. OUTCNT is reset at the
' start of every call, while CHKCNT keeps growing, so calling several methods in a row on the same
' path builds one file and a running total of lines written. Option Strict Off is what allows the
' implicit conversions from reader columns to Date and String below.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Text

Partial Public Class FPDCLASSck

    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02407(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        ' Tracks whether the writer still needs closing: it is set True once the file is open and
        ' cleared only after the normal Close, so the Finally block closes the writer only on
        ' paths that skipped that Close.
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        ' The three key columns are selected again so each output line can rebuild its key; the
        ' H056 to H060 columns are the answers that record 02407 carries.
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        SQL &= ",tb1.H056 As tb1_H056"
        SQL &= ",tb1.H056A As tb1_H056A"

        SQL &= ",tb1.H057 As tb1_H057"


        SQL &= ",tb1.H058 As tb1_H058"
        SQL &= ",tb1.H059 As tb1_H059"

        SQL &= ",tb1.H060 As tb1_H060"


        ' Every method here reads this same table and differs only in which H columns it selects
        ' and which identifier it writes.
        SQL &= " from 様式24H0 As tb1 "

        ' The year is compared as text: single quotes inside it are doubled so the value stays one
        ' literal, for example 2022 becomes '2022'.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val reads only the leading number of the text, so "07" is sent as 7 and text with no
        ' leading digits is sent as 0; such a filter matches nothing, and the method then writes
        ' no lines.
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' The second argument True opens the file for appending, creating it if it does not exist.
        ' It is opened before the Try, so a failure to open it leaves the method without the
        ' wrapped message and without the cleanup in Finally.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            ' OUTCNT is a class field, not a local, so it must be cleared here for the Finally
            ' block to judge this call alone; CHKCNT keeps the total across calls.
            OUTCNT = 0
            ' The reader comes from DBC.ExecuteSql2 and is released in the Finally block whether
            ' or not the loop finishes.
            R = DBC.ExecuteSql2(SQL)
            ' With no matching rows the loop is skipped, but the writer is still closed and the
            ' empty-file check below still runs.
            If R.HasRows Then
                '基FD02407T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    ' Under Option Strict Off the 年度 column is converted to Date implicitly, so
                    ' its value must be readable as a date; if it is not, the cast exception is
                    ' caught below and rethrown with this method's name.
                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    ' Looks up OLDHCD in 保険者マスタ for the row's HCD; the answer decides which
                    ' insurer number goes into the key.
                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    ' A lookup result of "0" is treated like an empty one, so the row's own
                    ' insurer number is used instead.
                    If wVAL = "0" Then wVAL = ""
                    ' Val followed by the "000" format gives three digits: a row number of 12 with
                    ' a lookup of "0" gives "012", and a lookup of "105" gives "105". A value
                    ' above 999 would print more than three digits.
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' The key opens with a double quote, and its first five characters are the
                    ' record identifier, which matches the number in the method name.
                    W &= """" & "02407"                                          'データ識別子,データ項目数
                    ' The four-digit year is cut to its last two digits: a year of 2022 gives
                    ' "22".
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    ' The prefecture is padded to two digits, so 7 gives "07" and 13 stays "13".
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    ' With the closing quote the key is twelve characters between quotes; for
                    ' example, year 2022, prefecture 13 and insurer 12 give "024072213012".
                    W &= """"

                    ' The answer columns follow without quotes, one comma each, in the same order
                    ' as they were selected.
                    W &= "," & R!tb1_H056           '報酬改定による対応見込み
                    W &= "," & R!tb1_H056A      '改正老人福祉法等による対応（見込み）：内数
                    W &= "," & R!tb1_H057           '研修等による人材育成効果
                    W &= "," & R!tb1_H058           '配置基準における人員の増加効果
                    W &= "," & R!tb1_H059           '本人負担額軽減制度の普及啓発
                    W &= "," & R!tb1_H060           '地域の実情を踏まえた効果

                    ' Each finished line passes through CNM_CUT before WriteLine adds the line
                    ' terminator.
                    sw.WriteLine(CNM_CUT(W))
                    ' Counts the lines written; the Finally block uses this count both for the
                    ' empty-file test and for CHKCNT.
                    OUTCNT += 1
                End While
            End If
            ' The normal Close flushes the buffered lines to disk, so the file length that the
            ' Finally block checks reflects everything written.
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' The method name is put in front of the message so the caller can tell which record
            ' type failed; the original exception stays available as InnerException.
            Throw New Exception("基FD02407 " & ex.Message, ex)
        Finally
            ' True only when an exception came before the normal Close, so the writer is never
            ' left open.
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' Because the writer appends, a call that writes no rows deletes the file only while it
            ' is still empty, so lines that earlier calls wrote to the same path are kept. This block
            ' also runs after an exception. A failure before the first row therefore removes an
            ' empty file, and rows written before a later failure still count toward CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' R is still Nothing if ExecuteSql2 itself threw, so the reader is disposed only when
            ' a query actually returned one.
            If R IsNot Nothing Then R.Dispose()
        End Try

        ' Reached only when no exception escaped, so a normal return is always True; failures
        ' reach the caller as the rethrown exception instead.
        rtn = True
        Return rtn
    End Function
    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02408(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        ' Record 02408 uses the same three key columns as 02407, followed by H071 and H078 to
        ' H080.
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        SQL &= ",tb1.H071 As tb1_H071"


        SQL &= ",tb1.H078 As tb1_H078"
        SQL &= ",tb1.H079 As tb1_H079"

        SQL &= ",tb1.H080 As tb1_H080"


        SQL &= " from 様式24H0 As tb1 "

        ' The year is quoted with single quotes doubled, while the prefecture and insurer numbers
        ' go through Val, so non-numeric text for either becomes 0.
        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' Appends to pPATH in code page 932, so repeated calls on one path keep adding lines after
        ' earlier output.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            ' This method's own count starts at zero here, and the Finally block adds it to
            ' CHKCNT.
            OUTCNT = 0
            R = DBC.ExecuteSql2(SQL)
            If R.HasRows Then
                '基FD02408T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    ' The year column must convert to Date for the two-digit year below; any
                    ' failure ends up in the Catch block with this method's name.
                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    ' A lookup of "0" or an empty result falls back to the row's 保険者番号.
                    If wVAL = "0" Then wVAL = ""
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' Identifier 02408 starts the quoted twelve-character key, followed by the
                    ' year, prefecture and insurer, built the same way as in 基FD02407.
                    W &= """" & "02408"                                          'データ識別子,データ項目数
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    W &= """"

                    W &= "," & R!tb1_H071           '人員配置
                    W &= "," & R!tb1_H078           '役割分担・役職分担
                    W &= "," & R!tb1_H079           'グループ分け・チーム分け
                    ' H080 is the last field, so each 02408 line holds the key and four values
                    ' separated by commas.
                    W &= "," & R!tb1_H080           'その他（新体制移行による効果︓自由記載︓50字以内）

                    sw.WriteLine(CNM_CUT(W))
                    OUTCNT += 1
                End While
            End If
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' Wraps the failure with the identifier 02408 and keeps the cause as InnerException.
            Throw New Exception("基FD02408 " & ex.Message, ex)
        Finally
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines appended by earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file check whether the method finishes normally or
            ' through an exception.
            If R IsNot Nothing Then R.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function
    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02409(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' Record 02409 reads the A-suffixed versions of the four columns used by 02408.
        SQL &= ",tb1.H071A As tb1_H071A"           '人員配置

        SQL &= ",tb1.H078A As tb1_H078A"           '役割分担・役職分担 
        SQL &= ",tb1.H079A As tb1_H079A"           'グループ分け・チーム分け


        SQL &= ",tb1.H080A As tb1_H080A"           'その他（新体制移行による効果︓自由記載︓50字以内）

        SQL &= " from 様式24H0 As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' The writer is opened for appending outside the Try, and the flag set on the next line
        ' keeps it from being left open.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            OUTCNT = 0
            R = DBC.ExecuteSql2(SQL)
            ' When HasRows is False the writer is closed with nothing written, and the Finally
            ' block deletes the file if it is still empty.
            If R.HasRows Then
                '基FD02409T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    If wVAL = "0" Then wVAL = ""
                    ' Same three-digit insurer rule as the other methods: a non-empty lookup other
                    ' than "0" wins, otherwise the row's own number is padded, for example 5 gives
                    ' "005".
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' The identifier 02409 keeps these lines apart from the 02408 lines that may
                    ' share the same file.
                    W &= """" & "02409"                                          'データ識別子,データ項目数
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    W &= """"

                    W &= "," & R!tb1_H071A           '人員配置
                    W &= "," & R!tb1_H078A           '役割分担・役職分担
                    W &= "," & R!tb1_H079A           'グループ分け・チーム分け
                    W &= "," & R!tb1_H080A           'その他（新体制移行による効果︓自由記載︓50字以内）

                    ' The line is written only after CNM_CUT has processed the whole line, key
                    ' included.
                    sw.WriteLine(CNM_CUT(W))
                    OUTCNT += 1
                End While
            End If
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' Wraps the failure with the identifier 02409.
            Throw New Exception("基FD02409 " & ex.Message, ex)
        Finally
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines appended by earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If R IsNot Nothing Then R.Dispose()
        End Try

        ' A normal return is always True; errors arrive as exceptions instead.
        rtn = True
        Return rtn
    End Function
    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02410(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' Record 02410 takes H081 and H088 to H090, the next block of columns after those used by
        ' 02408.
        SQL &= ",tb1.H081 As tb1_H081"           '人員配置

        SQL &= ",tb1.H088 As tb1_H088"           '役割分担・役職分担 
        SQL &= ",tb1.H089 As tb1_H089"           'グループ分け・チーム分け


        SQL &= ",tb1.H090 As tb1_H090"           'その他（新体制移行による効果︓自由記載︓50字以内）

        SQL &= " from 様式24H0 As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' Code page 932 and append mode match the other methods, so every record type written to
        ' one path shares a single encoding.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            ' The count is reset before the query, so a failed query leaves OUTCNT at zero and
            ' only an empty file is removed.
            OUTCNT = 0
            R = DBC.ExecuteSql2(SQL)
            If R.HasRows Then
                '基FD02410T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    If wVAL = "0" Then wVAL = ""
                    ' Val drops leading zeros from a lookup value before padding, so "0105"
                    ' becomes "105".
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' Identifier 02410 leads the key; the year, prefecture and insurer parts
                    ' follow exactly as in the methods above.
                    W &= """" & "02410"                                          'データ識別子,データ項目数
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    W &= """"

                    W &= "," & R!tb1_H081           '人員配置
                    W &= "," & R!tb1_H088           '役割分担・役職分担
                    W &= "," & R!tb1_H089           'グループ分け・チーム分け
                    W &= "," & R!tb1_H090           'その他（新体制移行による効果︓自由記載︓50字以内）

                    sw.WriteLine(CNM_CUT(W))
                    OUTCNT += 1
                End While
            End If
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' Wraps the failure with the identifier 02410.
            Throw New Exception("基FD02410 " & ex.Message, ex)
        Finally
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines appended by earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is released last, after the file has been closed and checked.
            If R IsNot Nothing Then R.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function
    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02411(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' Record 02411 reads the A-suffixed versions of the 02410 columns, matching how 02409
        ' relates to 02408.
        SQL &= ",tb1.H081A As tb1_H081A"           '人員配置

        SQL &= ",tb1.H088A As tb1_H088A"           '役割分担・役職分担 
        SQL &= ",tb1.H089A As tb1_H089A"           'グループ分け・チーム分け


        SQL &= ",tb1.H090A As tb1_H090A"           'その他（新体制移行による効果︓自由記載︓50字以内）

        SQL &= " from 様式24H0 As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' Opened for appending, so lines from earlier record types on the same path stay in front
        ' of these.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            OUTCNT = 0
            R = DBC.ExecuteSql2(SQL)
            If R.HasRows Then
                '基FD02411T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    If wVAL = "0" Then wVAL = ""
                    ' The lookup condition is built from the raw column value, while the key uses
                    ' the padded number chosen here.
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' Identifier 02411 starts the quoted key.
                    W &= """" & "02411"                                          'データ識別子,データ項目数
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    W &= """"

                    W &= "," & R!tb1_H081A           '人員配置
                    W &= "," & R!tb1_H088A           '役割分担・役職分担
                    W &= "," & R!tb1_H089A           'グループ分け・チーム分け
                    W &= "," & R!tb1_H090A           'その他（新体制移行による効果︓自由記載︓50字以内）

                    sw.WriteLine(CNM_CUT(W))
                    OUTCNT += 1
                End While
            End If
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' Wraps the failure with the identifier 02411.
            Throw New Exception("基FD02411 " & ex.Message, ex)
        Finally
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines appended by earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If R IsNot Nothing Then R.Dispose()
        End Try

        rtn = True
        Return rtn
    End Function
    '--------------------------------------------------------------------------------
    '介護認定状況 データファイル
    '    処理年度,西暦 2-3      NUMBER (2)
    '    都道府県番号 4-5       NUMBER (2)
    '    保険者番号 6-8         NUMBER (3)
    Public Function 基FD02412(pPATH As String,
                               pﾈﾝﾄﾞ As String,
                               pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                               pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim rtn As Boolean = Nothing
        Dim R As System.Data.Odbc.OdbcDataReader = Nothing

        Dim SQL As String = ""
        Dim W As String = ""
        Dim NEMPTITLE2 As Boolean = False


        '**介護認定状況 様式２４H0   
        SQL = "select "
        SQL &= " tb1.年度 As tb1_年度"
        SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL &= ",tb1.保険者番号 As tb1_保険者番号"

        ' Record 02412 reads the B-suffixed versions of the 02410 columns; the query is otherwise
        ' the same as in the five methods above.
        SQL &= ",tb1.H081B As tb1_H081B"           '人員配置

        SQL &= ",tb1.H088B As tb1_H088B"           '役割分担・役職分担 
        SQL &= ",tb1.H089B As tb1_H089B"           'グループ分け・チーム分け


        SQL &= ",tb1.H090B As tb1_H090B"           'その他（新体制移行による効果︓自由記載︓50字以内）

        SQL &= " from 様式24H0 As tb1 "

        SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString()
        SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL &= " ORDER BY 年度 ASC"
        SQL &= " , 都道府県番号 ASC"
        SQL &= " , 保険者番号 ASC "

        rtn = False
        Dim wENC As Encoding = Encoding.GetEncoding(932)  'シフトJIS
        ' The same append mode and code page are used, so this method can run after the others on
        ' one path.
        Dim sw As New System.IO.StreamWriter(pPATH, True, wENC)
        NEMPTITLE2 = True
        Try

            OUTCNT = 0
            R = DBC.ExecuteSql2(SQL)
            If R.HasRows Then
                '基FD02412T:介護認定状況テーブルR4.3.1
                While R.Read = True

                    Dim wDT As Date = R!tb1_年度
                    Dim wﾈﾝ As String = R!tb1_年度
                    Dim wﾄﾄﾞｳﾌｹﾝ As String = R!tb1_都道府県番号

                    Dim wVAL As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & R!tb1_保険者番号)
                    If wVAL = "0" Then wVAL = ""
                    ' Same fallback rule: the row's own number is used when the lookup returns ""
                    ' or "0".
                    Dim wHCD As String = Val(CStr(If(wVAL <> "", wVAL, R!tb1_保険者番号))).ToString("000")

                    W = ""
                    ' Identifier 02412 starts the quoted key.
                    W &= """" & "02412"                                          'データ識別子,データ項目数
                    W &= wDT.ToString("yyyy").Substring(2, 2)                    '処理年度
                    W &= Val(R!tb1_都道府県番号).ToString("00")                  '都道府県番号
                    W &= wHCD                                                    '保険者番号
                    W &= """"

                    W &= "," & R!tb1_H081B           '人員配置
                    W &= "," & R!tb1_H088B           '役割分担・役職分担
                    W &= "," & R!tb1_H089B           'グループ分け・チーム分け
                    W &= "," & R!tb1_H090B           'その他（新体制移行による効果︓自由記載︓50字以内）

                    sw.WriteLine(CNM_CUT(W))
                    ' Each line written raises OUTCNT, which the Finally block then adds to
                    ' CHKCNT.
                    OUTCNT += 1
                End While
            End If
            sw.Close()

            NEMPTITLE2 = False
        Catch ex As Exception
            ' Wraps the failure with the identifier 02412.
            Throw New Exception("基FD02412 " & ex.Message, ex)
        Finally
            If NEMPTITLE2 Then
                sw.Close()
            End If
            ' A call that writes no rows deletes the file at pPATH only while it is still empty, so
            ' lines appended by earlier calls are kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If R IsNot Nothing Then R.Dispose()
        End Try

        ' Returns True once the Try block has completed without an exception.
        rtn = True
        Return rtn
    End Function

End Class
