' Writes one insurer's rows from table 様式22H to a Shift_JIS CSV file as five record types, each
' function selecting its own column group for the same year, prefecture number and insurer number.
' 基FD02201 opens the file for overwrite and 基FD02202 to 基FD02205 open it for append, so calling
' them in numeric order on one path gives a single file with the 02201 records first. Every record
' starts with a quoted key made from the record code, the two-digit year, the two-digit prefecture
' number and a three-digit insurer code resolved through 保険者マスタ. Each function resets the shared
' OUTCNT, adds the lines it wrote to CHKCNT, and either returns True or throws.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Builds the query, writes one CSV line per returned row to pPATH and returns True. A failure
    ''' surfaces as an exception, not as False: the False assigned below is replaced by True on the
    ''' only path that reaches the end. The writer opens with append False, which truncates an
    ''' existing file, so this has to run before 基FD02202 to 基FD02205 on a shared path or their
    ''' lines would be lost.
    ''' </summary>
    Public Function 基FD02201(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' ****************************************************************************************************
        ' * 名称： 基FD02201
        ' * 戻値： True:Method Success, False Error Stop
        ' ****************************************************************************************************

        Dim RS2 As OdbcDataReader = Nothing
        ' strSQL is built by concatenation: the year goes in as a quoted string literal and the
        ' two numbers as bare numerals.
        Dim strSQL As String = ""
        Dim strWORK As String = ""

        ' Holds the OLDHCD found for the current row, or an empty string when that lookup gives
        ' "0".
        Dim ﾜｰｸ_HCD As String

        ' FLG_stream is True while sw is open, so the Finally block closes sw only when the normal
        ' path did not reach its own Close.
        Dim FLG_stream As Boolean = False

        '出力用レコード作成＆ＣＳＶファイル出力
        strSQL = "select "

        ' Every column gets a tb1_ alias, and the loop reads values by these aliases, so renaming
        ' an alias means changing the matching RS2 lookup too.
        strSQL = strSQL & " tb1.年度 As tb1_年度"                      '年度
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"      '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"          '保険者番号 【キー】
        strSQL = strSQL & ",tb1.H011 As tb1_H011"                      '保険者が選定した特例調整対象医療品項目数
        strSQL = strSQL & ",tb1.H012 As tb1_H012"                      '保険者からの値引き交渉に関する通知数（所定の期限までに通知書を提出した件数）
        strSQL = strSQL & ",tb1.H013 As tb1_H013"                      '値引き要求相手数
        strSQL = strSQL & ",tb1.H014 As tb1_H014"                      '保険者からの値引き交渉に応じて値引きに応じた件数
        strSQL = strSQL & ",tb1.H015 As tb1_H015"                      '保険者からの値引き交渉に応じなかった件数
        strSQL = strSQL & ",tb1.H016 As tb1_H016"                      '特例調整による契約額の改定件数
        strSQL = strSQL & ",tb1.H017 As tb1_H017"                      '契約額改定により生じた医薬品費等の縮減額（千円）
        strSQL = strSQL & ",tb1.H018 As tb1_H018"                      '改定前契約額（千円）
        strSQL = strSQL & ",tb1.H019 As tb1_H019"                      '改定後契約額（千円）
        strSQL = strSQL & ",tb1.H020 As tb1_H020"                      '変更契約額
        strSQL = strSQL & ",tb1.H022 As tb1_H022"                      '医療機関への役務委託・業務整理価格等における取組
        strSQL = strSQL & " from 様式22H As tb1 "
        ' Single quotes in pﾈﾝﾄﾞ are doubled so the value stays inside the SQL literal; an input
        ' O'X becomes 'O''X'.
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val keeps only the leading numeric part of the text and gives 0 when there is none: "13"
        ' and "13a" both filter on 13, and "abc" filters on 0.
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        ' The WHERE clause pins all three sort columns to single values, so this ordering does not
        ' separate the rows returned.
        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02201 = False

        'CSVファイル出力ストリーム生成(Shift_JIS)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Code page 932 is Shift_JIS. The writer is created before the Try, so a failure here,
        ' such as a bad path, leaves the method without the name prefix, the cleanup and the count
        ' update.
        Dim sw As New System.IO.StreamWriter(pPATH, False, enc)

        FLG_stream = True

        Try

            ' OUTCNT is shared by all five functions and is reset here, so the Finally block sees
            ' only this call's lines.
            OUTCNT = 0

            ' The reader returned here is held in RS2 and disposed in the Finally block. If this
            ' call throws, RS2 stays Nothing.
            RS2 = DBC.ExecuteSql2(strSQL)
            ' With no rows the loop is skipped, OUTCNT stays 0, and the Finally block deletes the
            ' empty file.
            If RS2.HasRows() Then
                Do Until RS2.Read() = False

                    Dim wk_ﾈﾝﾄﾞ As Date

                    ' The 年度 value is converted implicitly to Date, and only its year is used for
                    ' the key. A value that does not convert throws, and the Catch below wraps
                    ' that exception.
                    wk_ﾈﾝﾄﾞ = RS2("tb1_年度")
                    strWORK = RS2("tb1_年度")
                    strWORK = RS2("tb1_都道府県番号")

                    ﾜｰｸ_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS2("tb1_保険者番号"))
                    ' A Refer result of "0" is treated the same as an empty one, so the row's own
                    ' insurer number is used below.
                    If ﾜｰｸ_HCD = "0" Then
                        ﾜｰｸ_HCD = ""
                    End If

                    ' Uses OLDHCD when present and otherwise the row's insurer number, then
                    ' formats it through Val with "000": 7 becomes "007" and 45 becomes "045". A
                    ' value of 1000 or more keeps all its digits, so the key gets longer rather
                    ' than being cut.
                    Dim strHCD As String = Val(CStr(If(ﾜｰｸ_HCD <> "", ﾜｰｸ_HCD, RS2("tb1_保険者番号")))).ToString("000")

                    'バコード（02201）
                    strWORK = ""
                    ' Worked key: a 年度 date in 2023, prefecture 1 and code 7 give "02201" & "23" &
                    ' "01" & "007" = "022012301007", written inside double quotes. The fields that
                    ' follow are appended unquoted, eleven of them for this record.
                    strWORK = strWORK & """" & "02201" & wk_ﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS2("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    '保険者が選定した特例調整対象医療品項目数
                    strWORK = strWORK & "," & RS2("tb1_H011")
                    '保険者からの値引き交渉に関する通知数（所定の期限までに通知書を提出した件数）
                    strWORK = strWORK & "," & RS2("tb1_H012")
                    '値引き要求相手数
                    strWORK = strWORK & "," & RS2("tb1_H013")
                    '保険者からの値引き交渉に応じて値引きに応じた件数
                    strWORK = strWORK & "," & RS2("tb1_H014")
                    '保険者からの値引き交渉に応じなかった件数
                    strWORK = strWORK & "," & RS2("tb1_H015")
                    '特例調整による契約額の改定件数
                    strWORK = strWORK & "," & RS2("tb1_H016")
                    '契約額改定により生じた医薬品費等の縮減額（千円）
                    strWORK = strWORK & "," & RS2("tb1_H017")
                    '改定前契約額（千円）
                    strWORK = strWORK & "," & RS2("tb1_H018")
                    '改定後契約額（千円）
                    strWORK = strWORK & "," & RS2("tb1_H019")
                    '変更契約額
                    strWORK = strWORK & "," & RS2("tb1_H020")
                    '医療機関への役務委託・業務整理価格等における取組
                    strWORK = strWORK & "," & RS2("tb1_H022")

                    ' Each line passes through CNM_CUT before it is written, and OUTCNT counts the
                    ' written lines.
                    sw.WriteLine(CNM_CUT(strWORK))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' Closing here flushes the file before the Finally block checks it. Clearing
            ' FLG_stream stops a second Close there.
            sw.Close()
            FLG_stream = False
        Catch ex As Exception
            ' The caught exception is kept as InnerException and its message is prefixed with the
            ' function name. The Finally block still runs before this propagates.
            Throw New Exception("基FD02201 " & ex.Message, ex)
        Finally
            ' Reached with the flag still set only when an exception left the Try before the
            ' normal Close.
            If FLG_stream = True Then
                sw.Close()
            End If

            ' Because the file was opened for overwrite, it holds nothing when no line was
            ' written, so it is removed. This also runs after an exception, so a failure before
            ' the first line is written removes the file as well.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                File.Delete(pPATH)
            Else
                ' CHKCNT is a running total across calls. None of the five functions resets it.
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file has been settled.
            If RS2 IsNot Nothing Then RS2.Dispose()

        End Try

        基FD02201 = True

    End Function

    ''' <summary>
    ''' Writes the 02202 records from the A-suffixed columns H013A to H016A. It appends to pPATH, so
    ''' lines already written by 基FD02201 stay ahead of them.
    ''' </summary>
    Public Function 基FD02202(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' ****************************************************************************************************
        ' * 名称： 基FD02202
        ' * 戻値： True:Method Success, False Error Stop
        ' ****************************************************************************************************

        Dim RS2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWORK As String = ""

        Dim ﾜｰｸ_HCD As String

        Dim FLG_stream As Boolean = False

        '出力用レコード作成＆ＣＳＶファイル出力
        strSQL = "select "

        strSQL = strSQL & " tb1.年度 As tb1_年度"                      '年度
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"      '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"          '保険者番号 【キー】
        ' The key columns and filter match 基FD02201, so each row's key is built the same way and
        ' differs only in its leading code.
        strSQL = strSQL & ",tb1.H013A As tb1_H013A"                    '単価契約対象分の値引き要求相手数
        strSQL = strSQL & ",tb1.H014A As tb1_H014A"                    '単価契約対象分の契約改定件数
        strSQL = strSQL & ",tb1.H015A As tb1_H015A"                    '単価契約対象分の値下げ額（番号列等）
        strSQL = strSQL & ",tb1.H016A As tb1_H016A"                    '単価契約対象分の効果額
        strSQL = strSQL & " from 様式22H As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02202 = False

        'CSVファイル出力ストリーム生成(Shift_JIS)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append True creates the file if it is missing, and otherwise writes after its current
        ' end without truncating.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        FLG_stream = True

        Try

            ' Reset for each call, so CHKCNT gains only this function's lines.
            OUTCNT = 0

            RS2 = DBC.ExecuteSql2(strSQL)
            If RS2.HasRows() Then

                Do Until RS2.Read() = False

                    Dim wk_ﾈﾝﾄﾞ As Date

                    wk_ﾈﾝﾄﾞ = RS2("tb1_年度")
                    strWORK = RS2("tb1_年度")
                    strWORK = RS2("tb1_都道府県番号")

                    ﾜｰｸ_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS2("tb1_保険者番号"))
                    If ﾜｰｸ_HCD = "0" Then
                        ﾜｰｸ_HCD = ""
                    End If

                    Dim strHCD As String = Val(CStr(If(ﾜｰｸ_HCD <> "", ﾜｰｸ_HCD, RS2("tb1_保険者番号")))).ToString("000")

                    'バコード（02202）
                    strWORK = ""
                    ' Same key layout as 02201; with the values traced there this gives
                    ' "022022301007".
                    strWORK = strWORK & """" & "02202" & wk_ﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS2("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    '調査対象医療品数
                    strWORK = strWORK & "," & 0
                    '値引き要求配分薬価総額（億円）
                    strWORK = strWORK & "," & 0
                    '単価契約対象分の値引き要求相手数
                    strWORK = strWORK & "," & RS2("tb1_H013A")
                    '単価契約対象分の契約改定件数
                    strWORK = strWORK & "," & RS2("tb1_H014A")
                    '単価契約対象分の値下げ額（番号列等）
                    strWORK = strWORK & "," & RS2("tb1_H015A")
                    '単価契約対象分の効果額
                    strWORK = strWORK & "," & RS2("tb1_H016A")

                    sw.WriteLine(CNM_CUT(strWORK))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            FLG_stream = False
        Catch ex As Exception
            ' Because only an empty file is deleted, an exception here leaves the lines of earlier
            ' calls in place.
            Throw New Exception("基FD02202 " & ex.Message, ex)
        Finally
            If FLG_stream = True Then
                sw.Close()
            End If


            ' With no rows here, the file is deleted only while it is empty, so lines appended to
            ' the same path by earlier calls are kept.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' Also reached with OUTCNT 0 when the file already holds earlier lines, which adds
                ' nothing to the total.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS2 IsNot Nothing Then RS2.Dispose()

        End Try

        基FD02202 = True

    End Function
    ''' <summary>
    ''' Writes the 02203 records from the B-suffixed columns H013B to H016B, appended in the same
    ''' way as 基FD02202. The layout after the key matches 02202, so the two differ only in code and
    ''' source columns.
    ''' </summary>
    Public Function 基FD02203(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' ****************************************************************************************************
        ' * 名称： 基FD02203
        ' * 戻値： True:Method Success, False Error Stop
        ' ****************************************************************************************************

        Dim RS2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWORK As String = ""

        Dim ﾜｰｸ_HCD As String

        Dim FLG_stream As Boolean = False

        '出力用レコード作成＆ＣＳＶファイル出力
        strSQL = "select "

        strSQL = strSQL & " tb1.年度 As tb1_年度"                      '年度
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"      '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"          '保険者番号 【キー】
        ' The B columns map one for one to 02202's A columns. Their aliases must match the RS2
        ' lookups further down.
        strSQL = strSQL & ",tb1.H013B As tb1_H013B"                    '単価契約対象分の値引き要求相手数
        strSQL = strSQL & ",tb1.H014B As tb1_H014B"                    '単価契約対象分の契約改定件数
        strSQL = strSQL & ",tb1.H015B As tb1_H015B"                    '単価契約対象分の値下げ額（番号列等）
        strSQL = strSQL & ",tb1.H016B As tb1_H016B"                    '単価契約対象分の効果額
        strSQL = strSQL & " from 様式22H As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02203 = False

        'CSVファイル出力ストリーム生成(Shift_JIS)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        FLG_stream = True

        Try

            OUTCNT = 0

            RS2 = DBC.ExecuteSql2(strSQL)
            If RS2.HasRows() Then

                Do Until RS2.Read() = False

                    Dim wk_ﾈﾝﾄﾞ As Date

                    wk_ﾈﾝﾄﾞ = RS2("tb1_年度")
                    strWORK = RS2("tb1_年度")
                    strWORK = RS2("tb1_都道府県番号")

                    ﾜｰｸ_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS2("tb1_保険者番号"))
                    If ﾜｰｸ_HCD = "0" Then
                        ﾜｰｸ_HCD = ""
                    End If

                    Dim strHCD As String = Val(CStr(If(ﾜｰｸ_HCD <> "", ﾜｰｸ_HCD, RS2("tb1_保険者番号")))).ToString("000")

                    'バコード（02203）
                    strWORK = ""
                    ' With the earlier worked values the key is "022032301007".
                    strWORK = strWORK & """" & "02203" & wk_ﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS2("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    '調査対象医療品数
                    strWORK = strWORK & "," & 0
                    '値引き要求配分薬価総額（億円）
                    strWORK = strWORK & "," & 0
                    '単価契約対象分の値引き要求相手数
                    strWORK = strWORK & "," & RS2("tb1_H013B")
                    '単価契約対象分の契約改定件数
                    strWORK = strWORK & "," & RS2("tb1_H014B")
                    '単価契約対象分の値下げ額（番号列等）
                    strWORK = strWORK & "," & RS2("tb1_H015B")
                    '単価契約対象分の効果額
                    strWORK = strWORK & "," & RS2("tb1_H016B")

                    sw.WriteLine(CNM_CUT(strWORK))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            FLG_stream = False
        Catch ex As Exception
            ' The prefix shows which of the record writers failed when they run one after another.
            Throw New Exception("基FD02203 " & ex.Message, ex)
        Finally
            If FLG_stream = True Then
                sw.Close()
            End If

            ' As in 基FD02202, zero rows here deletes the file at pPATH only while it is empty.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS2 IsNot Nothing Then RS2.Dispose()

        End Try

        基FD02203 = True

    End Function
    ''' <summary>
    ''' Writes the 02204 records from H023 to H030 and H041, appended like the others. These records
    ''' carry eleven fields after the key, the most among 02202 to 02205.
    ''' </summary>
    Public Function 基FD02204(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' ****************************************************************************************************
        ' * 名称： 基FD02204
        ' * 戻値： True:Method Success, False Error Stop
        ' ****************************************************************************************************

        Dim RS2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWORK As String = ""

        Dim ﾜｰｸ_HCD As String

        Dim FLG_stream As Boolean = False

        '出力用レコード作成＆ＣＳＶファイル出力
        strSQL = "select "

        strSQL = strSQL & " tb1.年度 As tb1_年度"                      '年度
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"      '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"          '保険者番号 【キー】
        strSQL = strSQL & ",tb1.H023 As tb1_H023"                      '医療機関等に委託（指示）を行った件数
        strSQL = strSQL & ",tb1.H024 As tb1_H024"                      '新規の医療機関等を対象とした件数
        strSQL = strSQL & ",tb1.H025 As tb1_H025"                      '前年度対象に新たに追加を行った件数
        strSQL = strSQL & ",tb1.H026 As tb1_H026"                      '対象施設数
        strSQL = strSQL & ",tb1.H027 As tb1_H027"                      '見積依頼件数（全施設数）
        strSQL = strSQL & ",tb1.H028 As tb1_H028"                      '見積を依頼した施設数
        strSQL = strSQL & ",tb1.H029 As tb1_H029"                      '見積金額提示のあった施設数
        strSQL = strSQL & ",tb1.H030 As tb1_H030"                      '見積を提出した施設数
        strSQL = strSQL & ",tb1.H041 As tb1_H041"                      '効果額合計額（円）
        strSQL = strSQL & " from 様式22H As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02204 = False

        'CSVファイル出力ストリーム生成(Shift_JIS)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' If 基FD02201 deleted the file because it had no rows, this append creates the file fresh,
        ' and its lines become the first ones.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        FLG_stream = True

        Try

            OUTCNT = 0

            RS2 = DBC.ExecuteSql2(strSQL)
            If RS2.HasRows() Then

                Do Until RS2.Read() = False

                    Dim wk_ﾈﾝﾄﾞ As Date

                    wk_ﾈﾝﾄﾞ = RS2("tb1_年度")
                    strWORK = RS2("tb1_年度")
                    strWORK = RS2("tb1_都道府県番号")

                    ﾜｰｸ_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS2("tb1_保険者番号"))
                    If ﾜｰｸ_HCD = "0" Then
                        ﾜｰｸ_HCD = ""
                    End If

                    Dim strHCD As String = Val(CStr(If(ﾜｰｸ_HCD <> "", ﾜｰｸ_HCD, RS2("tb1_保険者番号")))).ToString("000")

                    'バコード（02204）
                    strWORK = ""
                    ' With the earlier worked values the key is "022042301007". Nine table fields
                    ' follow the two zeros.
                    strWORK = strWORK & """" & "02204" & wk_ﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS2("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    '調査対象医療品数
                    strWORK = strWORK & "," & 0
                    '値引き要求配分薬価総額（億円）
                    strWORK = strWORK & "," & 0
                    '医療機関等に委託（指示）を行った件数
                    strWORK = strWORK & "," & RS2("tb1_H023")
                    '新規の医療機関等を対象とした件数
                    strWORK = strWORK & "," & RS2("tb1_H024")
                    '前年度対象に新たに追加を行った件数
                    strWORK = strWORK & "," & RS2("tb1_H025")
                    '対象施設数
                    strWORK = strWORK & "," & RS2("tb1_H026")
                    '見積依頼件数（全施設数）
                    strWORK = strWORK & "," & RS2("tb1_H027")
                    '見積を依頼した施設数
                    strWORK = strWORK & "," & RS2("tb1_H028")
                    '見積金額提示のあった施設数
                    strWORK = strWORK & "," & RS2("tb1_H029")
                    '見積を提出した施設数
                    strWORK = strWORK & "," & RS2("tb1_H030")
                    '効果額合計額（円）
                    strWORK = strWORK & "," & RS2("tb1_H041")

                    sw.WriteLine(CNM_CUT(strWORK))
                    ' This count feeds both the empty-file check and the CHKCNT total in the
                    ' Finally block.
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            FLG_stream = False
        Catch ex As Exception
            Throw New Exception("基FD02204 " & ex.Message, ex)
        Finally
            If FLG_stream = True Then
                sw.Close()
            End If

            ' As in 基FD02202, zero rows here deletes the file at pPATH only while it is empty.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' The total grows by this call's line count whenever the file is kept.
                CHKCNT = CHKCNT + OUTCNT
            End If

            If RS2 IsNot Nothing Then RS2.Dispose()

        End Try

        基FD02204 = True

    End Function
    ''' <summary>
    ''' Writes the 02205 records from H023A to H026A, the A-suffixed forms of four of 基FD02204's
    ''' columns. The two literal zeros come first, so there are six fields after the key.
    ''' </summary>
    Public Function 基FD02205(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' ****************************************************************************************************
        ' * 名称： 基FD02205
        ' * 戻値： True:Method Success, False Error Stop
        ' ****************************************************************************************************

        Dim RS2 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strWORK As String = ""

        Dim ﾜｰｸ_HCD As String

        Dim FLG_stream As Boolean = False

        '出力用レコード作成＆ＣＳＶファイル出力
        strSQL = "select "

        strSQL = strSQL & " tb1.年度 As tb1_年度"                      '年度
        strSQL = strSQL & ",tb1.都道府県番号 As tb1_都道府県番号"      '都道府県番号
        strSQL = strSQL & ",tb1.保険者番号 As tb1_保険者番号"          '保険者番号 【キー】
        strSQL = strSQL & ",tb1.H023A As tb1_H023A"                    '単価契約対象分の医療機関等に委託（指示）を行った数
        strSQL = strSQL & ",tb1.H024A As tb1_H024A"                    '単価契約対象分の新規の医療機関等を対象とした件数
        strSQL = strSQL & ",tb1.H025A As tb1_H025A"                    '単価契約対象分の対象施設数
        strSQL = strSQL & ",tb1.H026A As tb1_H026A"                    '単価契約対象分の見積を依頼した施設数
        strSQL = strSQL & " from 様式22H As tb1 "
        strSQL = strSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        strSQL = strSQL & "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        strSQL = strSQL & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        strSQL = strSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "


        基FD02205 = False

        'CSVファイル出力ストリーム生成(Shift_JIS)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Appends after whatever the earlier record writers left at pPATH.
        Dim sw As New System.IO.StreamWriter(pPATH, True, enc)

        FLG_stream = True

        Try

            ' Reset here, so a zero count below reflects only this function's query.
            OUTCNT = 0

            RS2 = DBC.ExecuteSql2(strSQL)
            If RS2.HasRows() Then

                Do Until RS2.Read() = False

                    Dim wk_ﾈﾝﾄﾞ As Date

                    wk_ﾈﾝﾄﾞ = RS2("tb1_年度")
                    strWORK = RS2("tb1_年度")
                    strWORK = RS2("tb1_都道府県番号")

                    ﾜｰｸ_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS2("tb1_保険者番号"))
                    If ﾜｰｸ_HCD = "0" Then
                        ﾜｰｸ_HCD = ""
                    End If

                    Dim strHCD As String = Val(CStr(If(ﾜｰｸ_HCD <> "", ﾜｰｸ_HCD, RS2("tb1_保険者番号")))).ToString("000")

                    'バコード（02205）
                    strWORK = ""
                    ' With the earlier worked values the key is "022052301007".
                    strWORK = strWORK & """" & "02205" & wk_ﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS2("tb1_都道府県番号")).ToString("00") & strHCD & """"
                    '調査対象医療品数
                    strWORK = strWORK & "," & 0
                    '値引き要求配分薬価総額（億円）
                    strWORK = strWORK & "," & 0
                    '単価契約対象分の医療機関等に委託（指示）を行った数
                    strWORK = strWORK & "," & RS2("tb1_H023A")
                    '単価契約対象分の新規の医療機関等を対象とした件数
                    strWORK = strWORK & "," & RS2("tb1_H024A")
                    '単価契約対象分の対象施設数
                    strWORK = strWORK & "," & RS2("tb1_H025A")
                    '単価契約対象分の見積を依頼した施設数
                    strWORK = strWORK & "," & RS2("tb1_H026A")

                    sw.WriteLine(CNM_CUT(strWORK))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            sw.Close()
            FLG_stream = False
        Catch ex As Exception
            ' The wrapped exception carries this function's name. The writer and reader are still
            ' cleaned up in the Finally block first.
            Throw New Exception("基FD02205 " & ex.Message, ex)
        Finally
            If FLG_stream = True Then
                sw.Close()
            End If

            ' As in 基FD02202, zero rows here deletes the file at pPATH only while it is empty.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' RS2 is Nothing here only when the query call itself threw.
            If RS2 IsNot Nothing Then RS2.Dispose()

        End Try

        基FD02205 = True

    End Function
End Class
