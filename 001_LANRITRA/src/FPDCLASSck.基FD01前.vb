' Exports health-checkup report tables to comma-separated Shift_JIS text files, and beforehand
' seeds placeholder rows for one table. 基FD01前 inserts blank 様式1H rows for qualifying insurers in
' CONTL, and 基FD01国 writes the 様式1H rows of one prefecture to a file. The three 基FD021xx methods
' each read one insurer's 様式2H row. They write to the same path in order: 02101 creates or
' overwrites the file, and 02102 then 02103 append to it. Each export resets the shared counter
' OUTCNT, adds it to CHKCNT, and removes the file when nothing was written.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.IO
Imports System.Linq

Partial Public Class FPDCLASSck

#Region "計画"

    ''' <summary>
    ''' Inserts one 様式1H row per CONTL entry that passes the filter, with every data column blank or
    ''' zero and only the year, prefecture and insurer filled. Returns True once the scan finishes;
    ''' any failure is rethrown instead.
    ''' </summary>
    Public Function 基FD01前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim 返り値 As Boolean = False

        Try
            Dim SQL As String = ""

            ' CONTL is read column-wise: the second index selects the entry, and the first blank
            ' CONTL(0, I) ends the scan even if later columns hold data.
            For I As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, I) = "" Then Exit For

                ' The prefecture argument is normalised to two digits before the comparison, so
                ' "7" and "07" both match "07". Because And does not short-circuit, Exist runs for
                ' every entry scanned. Decimal.Parse throws on a non-numeric CONTL(3, I), which
                ' ends the loop through the Catch.
                If CONTL(2, I) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And
                    Exist(2, Decimal.Parse(CONTL(3, I)), "様式1H", "保険者番号",
                          "年度 = '" + Replace(gﾈﾝﾄﾞ, "'", "''") + "' AND 都道府県番号 = " + CONTL(2, I)) = True And
                    CONTL(106, I) = 1 And
                    CONTL(10, I) = 1 Then
                Else
                    ' Entries failing any of the four tests are skipped without an insert.
                    Continue For
                End If

                SQL = ""
                SQL = SQL & "Insert Into 様式1H"
                SQL = SQL & "  ("
                SQL = SQL & "年度"
                SQL = SQL & ",都道府県番号"
                SQL = SQL & ",保険者番号"

                SQL = SQL & ",H011"
                SQL = SQL & ",H012A"
                SQL = SQL & ",H013"
                SQL = SQL & ",H016"
                SQL = SQL & ",H017"
                SQL = SQL & ",H018"
                SQL = SQL & ",H019"
                SQL = SQL & ",H020"
                SQL = SQL & ",H021"
                SQL = SQL & ",H031"
                SQL = SQL & ",H032"
                SQL = SQL & ",省令8条"
                SQL = SQL & ") Values  ("
                ' A blank year is stored as SQL null; otherwise single quotes are doubled so the
                ' literal stays well-formed.
                SQL = SQL & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'")
                SQL = SQL & "," & CONTL(2, I)
                SQL = SQL & "," & CONTL(3, I)

                ' Placeholder values in column order: empty strings for the text codes, null for
                ' H013 (the column 基FD01国 later parses as a date), and 0 for H031 and H032.
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",null"
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",''"
                SQL = SQL & ",0"
                SQL = SQL & ",0"
                SQL = SQL & ",''"
                SQL = SQL & ")"

                ' Each insert is its own statement, so rows inserted before a failure stay in the
                ' table.
                Dim RET As Integer = DBC.ExecuteSql5(SQL)
            Next
            返り値 = True

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner one.
            Throw New Exception("基FD01前 " + ex.Message, ex)
        End Try

        Return 返り値
    End Function

    ''' <summary>
    ''' Writes one line per 様式1H row of the given year and prefecture whose insurer is flagged in
    ''' 県集計保険者 (DIV 'K', 集計SEL01 = 1). Rows with insurer number 0 are excluded. The file at pPATH is
    ''' overwritten.
    ''' </summary>
    Public Function 基FD01国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
         ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim DR As OdbcDataReader = Nothing

        Dim pSELECT As String = ""
        Dim pSTR As String = ""
        Dim I_OK As Boolean = False

        pSELECT = "select "
        pSELECT = pSELECT & " tb1.年度 As tb1_年度"
        pSELECT = pSELECT & ",tb1.都道府県番号 As tb1_都道府県番号"
        pSELECT = pSELECT & ",tb1.保険者番号 As tb1_保険者番号"

        pSELECT = pSELECT & ",tb1.H011 As tb1_H011"
        pSELECT = pSELECT & ",tb1.H012A As tb1_H012A"
        pSELECT = pSELECT & ",tb1.H013 As tb1_H013"
        pSELECT = pSELECT & ",tb1.H017 As tb1_H017"
        pSELECT = pSELECT & ",tb1.H018 As tb1_H018"
        pSELECT = pSELECT & ",tb1.H019 As tb1_H019"
        pSELECT = pSELECT & ",tb1.H020 As tb1_H020"
        pSELECT = pSELECT & ",tb1.H021 As tb1_H021"
        pSELECT = pSELECT & ",tb1.H031 As tb1_H031"
        pSELECT = pSELECT & ",tb1.H032 As tb1_H032"
        pSELECT = pSELECT & " from 様式1H As tb1 "
        ' The join matches both year and insurer, so an insurer appears only for the years it is
        ' registered in 県集計保険者.
        pSELECT = pSELECT & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        pSELECT = pSELECT & "  where " _
                & " tb2.DIV='K' " _
                & "  and " _
                & "  tb2.集計SEL01=1 " _
                & "  and " _
                & "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                & "  and " _
                & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and " _
                & "  tb1.保険者番号<>0 "
        pSELECT = pSELECT & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD01国 = False

        ' Code page 932 is Shift_JIS. The writer is opened before the Try, so a failure to open
        ' the file escapes unwrapped and the Finally cleanup does not run.
        Dim WFENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, WFENC)
        ' I_OK stays True while the writer is open, letting the Finally close it only when the
        ' normal path did not.
        I_OK = True
        Try
            ' OUTCNT is class state shared by all exports, so it is zeroed at the start of each
            ' one.
            OUTCNT = 0
            DR = DBC.ExecuteSql2(pSELECT)
            If DR.HasRows Then
                Do Until DR.Read = False

                    ' Option Strict Off converts the year argument to Date implicitly, so pﾈﾝﾄﾞ
                    ' must be a string that parses as a date.
                    Dim WK_DATE As Date = pﾈﾝﾄﾞ

                    ' The old insurer number from 保険者マスタ takes priority over the current one, and
                    ' a stored "0" counts as no old number.
                    Dim WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号"))

                    If WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = "0" Then WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = ""

                    Dim WK_保険者番号 As String

                    WK_保険者番号 = If(WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <> "", WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, DR.Item("tb1_保険者番号"))

                    pSTR = ""
                    ' Two-digit year, e.g. a year argument of "2023/04/01" gives "23".
                    pSTR = pSTR & Val(WK_DATE.ToString("yy")).ToString("00")   'FD_年度
                    pSTR = pSTR & "," & Val(DR.Item("tb1_都道府県番号")).ToString("00")  'FD_都道府県
                    ' The insurer is padded to three digits, e.g. "12" becomes "012".
                    pSTR = pSTR & "," & Val(WK_保険者番号).ToString("000")  'FD_保険者
                    ' Non-empty text codes are wrapped in double quotes; an empty code leaves the
                    ' field empty.
                    pSTR = pSTR & "," & If(DR.Item("tb1_H011") <> "", ChrW(34) & DR.Item("tb1_H011") & ChrW(34), "") 'FD_明細書特定書式識別ｺｰﾄﾞ
                    pSTR = pSTR & "," & If(DR.Item("tb1_H012A") <> "", ChrW(34) & DR.Item("tb1_H012A") & ChrW(34), "") 'FD_レセプト種別区分コード
                    ' H013 is split into three two-digit fields: era year from GetWareki2, month
                    ' and day. For 2023-04-05 the last two are "04" and "05". A null H013 writes
                    ' "00" in all three.
                    pSTR = pSTR & "," & Val(If(Not IsDBNull(DR.Item("tb1_H013")), GetWareki2(DR.Item("tb1_H013"), "JJ"), 0)).ToString("00")
                    pSTR = pSTR & "," & Val(If(Not IsDBNull(DR.Item("tb1_H013")), Date.Parse(DR.Item("tb1_H013")).ToString("MM"), 0)).ToString("00")
                    pSTR = pSTR & "," & Val(If(Not IsDBNull(DR.Item("tb1_H013")), Date.Parse(DR.Item("tb1_H013")).ToString("dd"), 0)).ToString("00")

                    pSTR = pSTR & "," & If(DR.Item("tb1_H017") <> "", ChrW(34) & DR.Item("tb1_H017") & ChrW(34), "")
                    pSTR = pSTR & "," & If(DR.Item("tb1_H018") <> "", ChrW(34) & DR.Item("tb1_H018") & ChrW(34), "")
                    pSTR = pSTR & "," & If(DR.Item("tb1_H019") <> "", ChrW(34) & DR.Item("tb1_H019") & ChrW(34), "")
                    pSTR = pSTR & "," & If(DR.Item("tb1_H020") <> "", ChrW(34) & DR.Item("tb1_H020") & ChrW(34), "")
                    pSTR = pSTR & "," & If(DR.Item("tb1_H021") <> "", ChrW(34) & DR.Item("tb1_H021") & ChrW(34), "")
                    ' H031 and H032 go through Val, so they are written as unpadded numbers.
                    pSTR = pSTR & "," & Val(DR.Item("tb1_H031"))
                    pSTR = pSTR & "," & Val(DR.Item("tb1_H032"))

                    sWriter.WriteLine(CNM_CUT(pSTR))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sWriter.Close()
            I_OK = False

            基FD01国 = True

        Catch ex As Exception
            Throw New Exception("基FD01国 " + ex.Message, ex)
        Finally
            If I_OK Then
                sWriter.Close()
            End If

            ' An export with no lines removes its file. Otherwise the count, including a partial
            ' count after a failure, is added to CHKCNT.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the first record type, key "02101", for one year, prefecture and insurer from 様式2H,
    ''' overwriting pPATH. 基FD02102 and 基FD02103 then append to the same file.
    ''' </summary>
    Public Function 基FD02101(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, _
                    ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing

        Dim pSELECT As String = ""
        Dim pSTR As String = ""
        Dim I_OK As Boolean = False

        pSELECT = "select "
        pSELECT = pSELECT & " tb1.年度 As tb1_年度"
        pSELECT = pSELECT & ",tb1.都道府県番号 As tb1_都道府県番号"
        pSELECT = pSELECT & ",tb1.保険者番号 As tb1_保険者番号"

        pSELECT = pSELECT & ",tb1.H011 As tb1_H011"
        pSELECT = pSELECT & ",tb1.H012 As tb1_H012"
        pSELECT = pSELECT & ",tb1.H013 As tb1_H013"
        pSELECT = pSELECT & ",tb1.H014 As tb1_H014"
        pSELECT = pSELECT & ",tb1.H015 As tb1_H015"
        pSELECT = pSELECT & ",tb1.H016 As tb1_H016"
        pSELECT = pSELECT & ",tb1.H017 As tb1_H017"
        pSELECT = pSELECT & ",tb1.H018 As tb1_H018"
        pSELECT = pSELECT & ",tb1.H019 As tb1_H019"
        pSELECT = pSELECT & ",tb1.H020 As tb1_H020"
        pSELECT = pSELECT & ",tb1.H022 As tb1_H022"
        pSELECT = pSELECT & " from 様式2H As tb1 "
        pSELECT = pSELECT & "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                & "  and " _
                & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and " _
                & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three key columns are fixed by the WHERE clause, so the ORDER BY only matters if the
        ' key is duplicated.
        pSELECT = pSELECT & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02101 = False

        Dim WFENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, False, WFENC)
        I_OK = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(pSELECT)
            If DR.HasRows Then
                Do Until DR.Read = False
                    ' The year column is converted to Date implicitly; a value that does not parse
                    ' throws and aborts the export.
                    Dim WK_DATE As Date = DR.Item("tb1_年度")
                    Dim W_NENDO As String = DR.Item("tb1_年度")
                    Dim W_IMTOD As String = DR.Item("tb1_都道府県番号")

                    Dim WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号"))
                    If WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = "0" Then WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = ""
                    ' Same old-number lookup as 基FD01国, but here padding is applied through Val on
                    ' both branches, e.g. an OLDHCD of "5" gives "005".
                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <> "", WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, DR.Item("tb1_保険者番号")))).ToString("000")

                    pSTR = ""

                    ' The quoted key joins record type, two-digit year, prefecture and insurer.
                    ' For example, 2024, prefecture 13 and insurer 5 give "021012413005".
                    pSTR = pSTR & ChrW(34) & "02101" & WK_DATE.ToString("yyyy").Substring(2, 2) & Val(DR.Item("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & ChrW(34)  'FD_年度
                    ' The counts are written as stored, without quoting or formatting.
                    pSTR = pSTR & "," & DR.Item("tb1_H011") 'FD_明細書特定書式識別ｺｰﾄﾞ
                    pSTR = pSTR & "," & DR.Item("tb1_H012") 'FD_様式２種別区分コード
                    pSTR = pSTR & "," & DR.Item("tb1_H013") 'FD_性別コード

                    pSTR = pSTR & "," & DR.Item("tb1_H014") 'FD_様式２提出数(総数)
                    pSTR = pSTR & "," & DR.Item("tb1_H015") 'FD_健診・保健指導サービス提供数
                    pSTR = pSTR & "," & DR.Item("tb1_H016") 'FD_特定保健指導サービス提供数
                    pSTR = pSTR & "," & DR.Item("tb1_H017") 'FD_動機付け支援サービス提供数
                    pSTR = pSTR & "," & DR.Item("tb1_H018") 'FD_積極的支援サービス提供数
                    pSTR = pSTR & "," & DR.Item("tb1_H019") 'FD_健診・保健指導サービス提供数（特定保健指導６月目)
                    pSTR = pSTR & "," & DR.Item("tb1_H020") 'FD_特定保健指導サービス提供数（特定保健指導６月目)

                    pSTR = pSTR & "," & DR.Item("tb1_H022") 'FD_40～74歳被扶養者（再掲）

                    sWriter.WriteLine(CNM_CUT(pSTR))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sWriter.Close()
            I_OK = False

        Catch ex As Exception
            Throw New Exception("基FD02101 " + ex.Message, ex)
        Finally
            If I_OK Then
                sWriter.Close()
            End If

            ' Because the file was opened for overwrite, it is empty whenever nothing was written,
            ' so it is always safe to remove here.
            If OUTCNT = 0 And IO.File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try

        基FD02101 = True
    End Function

    ''' <summary>
    ''' Appends the "02102" record (two fixed zeros, then H013A to H016A) for the same insurer to
    ''' the file begun by 基FD02101.
    ''' </summary>
    Public Function 基FD02102(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, _
                    ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing

        Dim pSELECT As String = ""
        Dim pSTR As String = ""
        Dim I_OK As Boolean = False

        pSELECT = "select "
        pSELECT = pSELECT & " tb1.年度 As tb1_年度"
        pSELECT = pSELECT & ",tb1.都道府県番号 As tb1_都道府県番号"
        pSELECT = pSELECT & ",tb1.保険者番号 As tb1_保険者番号"
        pSELECT = pSELECT & ",tb1.H013A As tb1_H013A"
        pSELECT = pSELECT & ",tb1.H014A As tb1_H014A"
        pSELECT = pSELECT & ",tb1.H015A As tb1_H015A"
        pSELECT = pSELECT & ",tb1.H016A As tb1_H016A"
        pSELECT = pSELECT & " from 様式2H As tb1 "
        pSELECT = pSELECT & "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                & "  and " _
                & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and " _
                & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        pSELECT = pSELECT & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02102 = False

        Dim WFENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append mode keeps the lines written earlier. If it runs without 基FD02101 first, it
        ' appends to whatever the file already holds.
        Dim sWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, WFENC)
        I_OK = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(pSELECT)
            If DR.HasRows Then
                Do Until DR.Read = False
                    Dim WK_DATE As Date = DR.Item("tb1_年度")
                    Dim W_NENDO As String = DR.Item("tb1_年度")
                    Dim W_IMTOD As String = DR.Item("tb1_都道府県番号")

                    Dim WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号"))
                    If WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = "0" Then WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = ""
                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <> "", WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, DR.Item("tb1_保険者番号")))).ToString("000")

                    pSTR = ""

                    pSTR = pSTR & ChrW(34) & "02102" & WK_DATE.ToString("yyyy").Substring(2, 2) & Val(DR.Item("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & ChrW(34)
                    ' Two constant zero fields come before the A-suffixed counts.
                    pSTR = pSTR & "," & 0
                    pSTR = pSTR & "," & 0

                    pSTR = pSTR & "," & DR.Item("tb1_H013A")
                    pSTR = pSTR & "," & DR.Item("tb1_H014A")
                    pSTR = pSTR & "," & DR.Item("tb1_H015A")
                    pSTR = pSTR & "," & DR.Item("tb1_H016A")

                    sWriter.WriteLine(CNM_CUT(pSTR))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sWriter.Close()
            I_OK = False

        Catch ex As Exception
            Throw New Exception("基FD02102 " + ex.Message, ex)
        Finally
            If I_OK Then
                sWriter.Close()
            End If

            ' The file is removed only if this call wrote nothing and the file is still empty, so
            ' lines from 基FD02101 are never removed here.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try

        基FD02102 = True
    End Function

    ''' <summary>
    ''' Appends the "02103" record (two fixed zeros, then H013B to H016B) after 基FD02102's line,
    ''' following the same pattern.
    ''' </summary>
    Public Function 基FD02103(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                    ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim DR As OdbcDataReader = Nothing

        Dim pSELECT As String = ""
        Dim pSTR As String = ""
        Dim I_OK As Boolean = False

        pSELECT = "select "
        pSELECT = pSELECT & " tb1.年度 As tb1_年度"
        pSELECT = pSELECT & ",tb1.都道府県番号 As tb1_都道府県番号"
        pSELECT = pSELECT & ",tb1.保険者番号 As tb1_保険者番号"
        pSELECT = pSELECT & ",tb1.H013B As tb1_H013B"
        pSELECT = pSELECT & ",tb1.H014B As tb1_H014B"
        pSELECT = pSELECT & ",tb1.H015B As tb1_H015B"
        pSELECT = pSELECT & ",tb1.H016B As tb1_H016B"
        pSELECT = pSELECT & " from 様式2H As tb1 "
        pSELECT = pSELECT & "  where " _
                & "tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
                & "  and " _
                & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) _
                & "   and " _
                & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        pSELECT = pSELECT & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02103 = False

        Dim WFENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Appends, so the record order in the file follows the call order 02101, 02102, 02103.
        Dim sWriter As System.IO.StreamWriter = New System.IO.StreamWriter(pPATH, True, WFENC)
        I_OK = True
        Try
            OUTCNT = 0
            DR = DBC.ExecuteSql2(pSELECT)
            If DR.HasRows Then
                Do Until DR.Read = False
                    Dim WK_DATE As Date = DR.Item("tb1_年度")
                    Dim W_NENDO As String = DR.Item("tb1_年度")
                    Dim W_IMTOD As String = DR.Item("tb1_都道府県番号")

                    Dim WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & DR.Item("tb1_保険者番号"))
                    If WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = "0" Then WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = ""
                    Dim WK_保険者番号 As String = Val(CStr(If(WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <> "", WK_HCDﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, DR.Item("tb1_保険者番号")))).ToString("000")

                    pSTR = ""

                    ' Same key layout with type "02103", e.g. 2024, prefecture 13 and insurer 5
                    ' give "021032413005".
                    pSTR = pSTR & ChrW(34) & "02103" & WK_DATE.ToString("yyyy").Substring(2, 2) & Val(DR.Item("tb1_都道府県番号")).ToString("00") & WK_保険者番号 & ChrW(34)
                    pSTR = pSTR & "," & 0
                    pSTR = pSTR & "," & 0

                    pSTR = pSTR & "," & DR.Item("tb1_H013B")
                    pSTR = pSTR & "," & DR.Item("tb1_H014B")
                    pSTR = pSTR & "," & DR.Item("tb1_H015B")
                    pSTR = pSTR & "," & DR.Item("tb1_H016B")

                    sWriter.WriteLine(CNM_CUT(pSTR))

                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sWriter.Close()
            I_OK = False

        Catch ex As Exception
            Throw New Exception("基FD02103 " + ex.Message, ex)
        Finally
            If I_OK Then
                sWriter.Close()
            End If

            ' As in 基FD02102, an existing non-empty file survives even when this call writes
            ' nothing.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If DR IsNot Nothing Then DR.Dispose()
        End Try

        基FD02103 = True
    End Function

#End Region

End Class
