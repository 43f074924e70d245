' Exports one comma-separated line per insurer for a given year and prefecture, built from the
' 様式24H0 table, into a Shift_JIS (code page 932) text file. A single query joins 様式24H0 to 県集計保険者
' to pick the insurers to include, and the reader it returns drives a loop that formats each row
' and writes it out. Each line starts with a two-digit year, a two-digit prefecture number and a
' three-digit insurer code, where the older code from 保険者マスタ is used if one exists. The method
' shares the class-level counters OUTCNT and CHKCNT: OUTCNT is reset here and counts the lines
' written, and CHKCNT adds that count when the file is kept. A run that writes no lines deletes
' the file it created.
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    '人数データ作成
    Function 基FD024国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Reader over the query result. It starts as Nothing so the Finally block can tell whether
        ' the query ever ran before disposing it.
        Dim HUSEQ As OdbcDataReader = Nothing

        Dim wSQL As String = ""
        ' Holds one output line. It is cleared and rebuilt for every row.
        Dim wHEADDAT As String = ""

        ' True while the writer is open and not yet closed on the normal path. The Finally block
        ' uses it to close the writer on the error path without closing it twice.
        Dim PRTFLG As Boolean = False

        '対象データの抽出
        wSQL = "select "
        ' Every column gets a tb1_ alias, and the loop below reads the fields by those aliases.
        ' The output column order follows the order of the append calls in the loop, not this
        ' list, so a column added here must also be appended there in the place it should appear.
        wSQL += " tb1.年度 As tb1_年度"
        wSQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL += ",tb1.保険者番号 As tb1_保険者番号"
        wSQL += ",tb1.H011 As tb1_H011"
        wSQL += ",tb1.H012 As tb1_H012"
        wSQL += ",tb1.H013 As tb1_H013"
        wSQL += ",tb1.H014 As tb1_H014"
        wSQL += ",tb1.H015 As tb1_H015"
        wSQL += ",tb1.H016 As tb1_H016"
        wSQL += ",tb1.H017 As tb1_H017"
        wSQL += ",tb1.H018 As tb1_H018"
        wSQL += ",tb1.H019 As tb1_H019"
        wSQL += ",tb1.H020 As tb1_H020"
        wSQL += ",tb1.H022 As tb1_H022"
        wSQL += ",tb1.H013A As tb1_H013A"
        wSQL += ",tb1.H014A As tb1_H014A"
        wSQL += ",tb1.H015A As tb1_H015A"
        wSQL += ",tb1.H016A As tb1_H016A"
        wSQL += ",tb1.H037 As tb1_H037"
        wSQL += ",tb1.H038 As tb1_H038"
        wSQL += ",tb1.H039 As tb1_H039"
        wSQL += ",tb1.H040 As tb1_H040"
        wSQL += ",tb1.H013B As tb1_H013B"
        wSQL += ",tb1.H014B As tb1_H014B"
        wSQL += ",tb1.H015B As tb1_H015B"
        wSQL += ",tb1.H016B As tb1_H016B"
        wSQL += ",tb1.H023 As tb1_H023"
        wSQL += ",tb1.H024 As tb1_H024"
        wSQL += ",tb1.H025 As tb1_H025"
        wSQL += ",tb1.H026 As tb1_H026"
        wSQL += ",tb1.H027 As tb1_H027"
        wSQL += ",tb1.H028 As tb1_H028"
        wSQL += ",tb1.H029 As tb1_H029"
        wSQL += ",tb1.H030 As tb1_H030"
        wSQL += ",tb1.H041 As tb1_H041"
        wSQL += ",tb1.H023A As tb1_H023A"
        wSQL += ",tb1.H024A As tb1_H024A"
        wSQL += ",tb1.H025A As tb1_H025A"
        wSQL += ",tb1.H026A As tb1_H026A"
        wSQL += ",tb1.H047 As tb1_H047"
        wSQL += ",tb1.H048 As tb1_H048"
        wSQL += ",tb1.H049 As tb1_H049"
        wSQL += ",tb1.H050 As tb1_H050"
        wSQL += ",tb1.H023B As tb1_H023B"
        wSQL += ",tb1.H024B As tb1_H024B"
        wSQL += ",tb1.H025B As tb1_H025B"
        wSQL += ",tb1.H026B As tb1_H026B"
        wSQL += ",tb1.H056 As tb1_H056"
        wSQL += ",tb1.H056A As tb1_H056A"
        wSQL += ",tb1.H057 As tb1_H057"
        wSQL += ",tb1.H058 As tb1_H058"
        wSQL += ",tb1.H059 As tb1_H059"
        wSQL += ",tb1.H060 As tb1_H060"
        wSQL += ",tb1.H071 As tb1_H071"
        wSQL += ",tb1.H078 As tb1_H078"
        wSQL += ",tb1.H079 As tb1_H079"
        wSQL += ",tb1.H080 As tb1_H080"
        wSQL += ",tb1.H071A As tb1_H071A"
        wSQL += ",tb1.H078A As tb1_H078A"
        wSQL += ",tb1.H079A As tb1_H079A"
        wSQL += ",tb1.H080A As tb1_H080A"
        wSQL += ",tb1.H081 As tb1_H081"
        wSQL += ",tb1.H088 As tb1_H088"
        wSQL += ",tb1.H089 As tb1_H089"
        wSQL += ",tb1.H090 As tb1_H090"
        wSQL += ",tb1.H081A As tb1_H081A"
        wSQL += ",tb1.H088A As tb1_H088A"
        wSQL += ",tb1.H089A As tb1_H089A"
        wSQL += ",tb1.H090A As tb1_H090A"
        wSQL += ",tb1.H081B As tb1_H081B"
        wSQL += ",tb1.H088B As tb1_H088B"
        wSQL += ",tb1.H089B As tb1_H089B"
        wSQL += ",tb1.H090B As tb1_H090B"
        wSQL += ",tb1.H091 As tb1_H091"
        wSQL += ",tb1.H091A As tb1_H091A"
        wSQL += ",tb1.H092 As tb1_H092"
        wSQL += ",tb1.H094 As tb1_H094"
        wSQL += ",tb1.H094A As tb1_H094A"
        wSQL += ",tb1.H095 As tb1_H095"
        wSQL += ",tb1.H097 As tb1_H097"
        wSQL += ",tb1.H097A As tb1_H097A"
        wSQL += ",tb1.H098 As tb1_H098"
        wSQL += ",tb1.H100 As tb1_H100"
        wSQL += ",tb1.H092A As tb1_H092A"
        wSQL += ",tb1.H095A As tb1_H095A"
        wSQL += ",tb1.H098A As tb1_H098A"
        wSQL += ",tb1.H092B As tb1_H092B"
        wSQL += ",tb1.H095B As tb1_H095B"
        wSQL += ",tb1.H098B As tb1_H098B"
        wSQL += ",tb1.H093 As tb1_H093"
        wSQL += ",tb1.H096 As tb1_H096"
        wSQL += ",tb1.H099 As tb1_H099"
        wSQL += ",tb1.A111 As tb1_A111"
        wSQL += ",tb1.A111A As tb1_A111A"
        wSQL += ",tb1.A112 As tb1_A112"
        wSQL += ",tb1.A114 As tb1_A114"
        wSQL += ",tb1.A114A As tb1_A114A"
        wSQL += ",tb1.A115 As tb1_A115"
        wSQL += ",tb1.A117 As tb1_A117"
        wSQL += ",tb1.A117A As tb1_A117A"
        wSQL += ",tb1.A118 As tb1_A118"
        wSQL += ",tb1.A120 As tb1_A120"
        wSQL += ",tb1.A112A As tb1_A112A"
        wSQL += ",tb1.A115A As tb1_A115A"
        wSQL += ",tb1.A118A As tb1_A118A"
        wSQL += ",tb1.A112B As tb1_A112B"
        wSQL += ",tb1.A115B As tb1_A115B"
        wSQL += ",tb1.A118B As tb1_A118B"
        wSQL += ",tb1.A113 As tb1_A113"
        wSQL += ",tb1.A116 As tb1_A116"
        wSQL += ",tb1.A119 As tb1_A119"
        wSQL += ",tb1.入力フラグ As tb1_入力フラグ"
        wSQL += ",tb1.入力フラグ２ As tb1_入力フラグ２"
        wSQL += ",tb1.入力フラグ３ As tb1_入力フラグ３"
        wSQL += " from 様式24H0 As tb1 "
        ' The inner join keeps only 様式24H0 rows whose year and insurer number also appear in
        ' 県集計保険者. An insurer missing from that table is never exported.
        wSQL += " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        ' Keeps only rows where the 県集計保険者 entry has DIV 'K' and 集計SEL01 = 1, and excludes insurer
        ' number 0. The year is inserted as a quoted literal with single quotes doubled. The
        ' prefecture goes through Val, so non-numeric text becomes 0 and "13abc" becomes 13.
        wSQL += " " _
            & " where " _
            & " tb2.DIV='K' " _
            & "  and  " _
            & " tb2.集計SEL01=1 " _
            & "  and  " _
            & " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " _
            & "  and  " _
            & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " _
            & "  and  " _
            & " tb1.保険者番号<>0 "
        ' The sort fixes the line order in the file. Within a single year and prefecture, the
        ' lines come out in ascending insurer number.
        wSQL += " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024国 = False

        ' False means overwrite, so each call replaces any earlier file at pPATH. The writer is
        ' created before Try, so a failure to open the file skips the Finally block and leaves
        ' OUTCNT and CHKCNT unchanged.
        Dim stwrt As New System.IO.StreamWriter(pPATH, False, System.Text.Encoding.GetEncoding(932))

        PRTFLG = True

        Try

            ' OUTCNT is reset per call. The Finally block then decides from this call's count
            ' alone whether to delete the file or add the count to CHKCNT.
            OUTCNT = 0

            'テーブル検索
            HUSEQ = DBC.ExecuteSql2(wSQL)
            ' With no rows the loop is skipped. The file stays empty, the method returns True, and
            ' the Finally block deletes the file because OUTCNT is still 0.
            If HUSEQ.HasRows = True Then

                While HUSEQ.Read

                    ' Implicit conversion of the year string to a Date. If the string cannot be
                    ' read as a date, the conversion throws and the error is rethrown by the Catch
                    ' block below.
                    Dim wYY As Date = pﾈﾝﾄﾞ
                    ' Asks Refer for the OLDHCD column of the 保険者マスタ entry whose HCD equals this
                    ' row's insurer number.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & HUSEQ("tb1_保険者番号"))
                    ' A stored 0 counts as "no old code", so the current insurer number is used
                    ' instead.
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' Uses the old code when present, otherwise the insurer number from this row.
                    Dim wHCD As String = If(wOLDHCD <> "", wOLDHCD, HUSEQ("tb1_保険者番号"))

                    wHEADDAT = ""

                    ' Takes the two-digit year of wYY and zero-pads it. For example, a date in
                    ' 2019 gives "19", and one in 2005 gives "05".
                    wHEADDAT += Val(wYY.ToString("yy")).ToString("00")
                    ' The prefecture number is padded to two digits, so 5 becomes "05".
                    wHEADDAT += "," & Val(HUSEQ("tb1_都道府県番号")).ToString("00")
                    ' The insurer code is padded to three digits, so 7 becomes "007". Codes of
                    ' more than three digits are written in full.
                    wHEADDAT += "," & Val(wHCD).ToString("000")
                    ' Each value field passes through Val, so the file holds numbers only, and
                    ' text that does not start with a number is written as 0.
                    wHEADDAT += "," & Val(HUSEQ("tb1_H011"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H012"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H013"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H014"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H015"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H016"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H017"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H018"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H019"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H020"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H022"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H013A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H014A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H015A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H016A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H037"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H038"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H039"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H040"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H013B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H014B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H015B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H016B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H023"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H024"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H025"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H026"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H027"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H028"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H029"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H030"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H041"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H023A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H024A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H025A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H026A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H047"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H048"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H049"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H050"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H023B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H024B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H025B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H026B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H056"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H056A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H057"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H058"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H059"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H060"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H071"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H078"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H079"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H080"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H071A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H078A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H079A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H080A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H081"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H088"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H089"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H090"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H081A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H088A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H089A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H090A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H081B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H088B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H089B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H090B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H091"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H091A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H092"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H094"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H094A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H095"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H097"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H097A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H098"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H100"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H092A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H095A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H098A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H092B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H095B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H098B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H093"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H096"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_H099"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A111"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A111A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A112"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A114"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A114A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A115"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A117"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A117A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A118"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A120"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A112A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A115A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A118A"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A112B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A115B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A118B"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A113"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A116"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_A119"))
                    ' The three input-flag columns close the line, after all the H and A columns.
                    wHEADDAT += "," & Val(HUSEQ("tb1_入力フラグ"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_入力フラグ２"))
                    wHEADDAT += "," & Val(HUSEQ("tb1_入力フラグ３"))

                    ' The whole line passes through CNM_CUT before it is written.
                    stwrt.WriteLine(CNM_CUT(wHEADDAT))
                    ' Counted only after a successful write. The Finally block relies on this
                    ' count.
                    OUTCNT += 1

                End While

            End If

            ' Closing here flushes the file on the normal path. Clearing PRTFLG afterwards stops
            ' the Finally block from closing it again.
            stwrt.Close()
            PRTFLG = False

            基FD024国 = True


        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception. The caller always sees an exception rather than a False result,
            ' since the False result set earlier is never returned on this path.
            Throw New Exception("基FD024国 " & ex.Message, ex)

        Finally

            ' Only true when an exception interrupted the normal path. Closing first releases the
            ' file so the delete below can succeed.
            If PRTFLG = True Then
                stwrt.Close()
            End If

            ' A run that wrote nothing removes its file, so no empty output is left behind. If an
            ' exception stops the loop after some lines, OUTCNT is above 0, so the partial file is
            ' kept and counted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                ' Adds this file's line count to the running total kept across calls. It is never
                ' reset here.
                CHKCNT += OUTCNT
            End If

            ' The reader stays Nothing if ExecuteSql2 threw, so it is disposed only when the query
            ' returned one.
            If HUSEQ IsNot Nothing Then
                HUSEQ.Dispose()
            End If

        End Try

    End Function

End Class
