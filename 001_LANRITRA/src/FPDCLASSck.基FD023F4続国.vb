' Exports one CSV line per insurer for a given year and prefecture, built by joining 様式23HF04N
' with 様式23HF042N and 県集計保険者. The function opens the output file first, then runs the query and
' formats each row. It counts the lines it writes in the class member OUTCNT, and adds that count
' to CHKCNT when the file is kept. A run that writes no rows deletes the file. Any error is
' rethrown with the function name in front of the message.
Imports CHKIB.COM
Imports CHKIB.COMYM
Imports CHKIB.ClassOdbc
Imports System.Data.Odbc

Partial Public Class FPDCLASSck

    '*** 2017/03/10 基金個表－４ 追加対応 START ***
    Public Function 基FD023F4続国(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' Starts False and becomes True only after every row is written and the file is closed; on
        ' failure the exception is rethrown, so False is never actually returned to a caller.
        Dim rc As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim OUTSTR As String = ""
        Dim writer As System.IO.StreamWriter
        ' Tracks whether the writer still needs closing, so the Finally block closes it only on
        ' paths where the Try block did not.
        Dim f_Open As Boolean = False
        ' Windows code page 932 (Japanese Shift-JIS), so the CSV is written in that encoding
        ' rather than UTF-8.
        Dim ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        ' Every selected column gets a tb1_ or tb2_ alias, because both tables share the key
        ' column names; the reader below looks up fields by these aliases.
        SQLSTR = "select "
        SQLSTR &= " tb1.年度 As tb1_年度"
        SQLSTR &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR &= ",tb1.保険者番号 As tb1_保険者番号"
        '--- 65-105
        SQLSTR &= ",tb1.H01001 As tb1_H01001"
        SQLSTR &= ",tb1.H09101 As tb1_H09101"
        SQLSTR &= ",tb1.H09201 As tb1_H09201"
        SQLSTR &= ",tb1.H09301 As tb1_H09301"
        SQLSTR &= ",tb1.H09401 As tb1_H09401"
        SQLSTR &= ",tb1.H09501 As tb1_H09501"
        SQLSTR &= ",tb1.H09601 As tb1_H09601"
        SQLSTR &= ",tb1.H09701 As tb1_H09701"
        SQLSTR &= ",tb1.H09801 As tb1_H09801"
        SQLSTR &= ",tb1.H09901 As tb1_H09901"
        SQLSTR &= ",tb1.H10001 As tb1_H10001"
        SQLSTR &= ",tb1.H01002 As tb1_H01002"
        SQLSTR &= ",tb1.H09102 As tb1_H09102"
        SQLSTR &= ",tb1.H09202 As tb1_H09202"
        SQLSTR &= ",tb1.H09302 As tb1_H09302"
        SQLSTR &= ",tb1.H09402 As tb1_H09402"
        SQLSTR &= ",tb1.H09502 As tb1_H09502"
        SQLSTR &= ",tb1.H09602 As tb1_H09602"
        SQLSTR &= ",tb1.H09702 As tb1_H09702"
        SQLSTR &= ",tb1.H09802 As tb1_H09802"
        SQLSTR &= ",tb1.H09902 As tb1_H09902"
        SQLSTR &= ",tb1.H10002 As tb1_H10002"
        SQLSTR &= ",tb1.H01003 As tb1_H01003"
        SQLSTR &= ",tb1.H09103 As tb1_H09103"
        SQLSTR &= ",tb1.H09203 As tb1_H09203"
        SQLSTR &= ",tb1.H09303 As tb1_H09303"
        SQLSTR &= ",tb1.H09403 As tb1_H09403"
        SQLSTR &= ",tb1.H09503 As tb1_H09503"
        SQLSTR &= ",tb1.H09603 As tb1_H09603"
        SQLSTR &= ",tb1.H09703 As tb1_H09703"
        SQLSTR &= ",tb1.H09803 As tb1_H09803"
        SQLSTR &= ",tb1.H09903 As tb1_H09903"
        SQLSTR &= ",tb1.H10003 As tb1_H10003"
        SQLSTR &= ",tb1.H01004 As tb1_H01004"
        SQLSTR &= ",tb1.H09104 As tb1_H09104"
        SQLSTR &= ",tb1.H09204 As tb1_H09204"
        SQLSTR &= ",tb1.H09304 As tb1_H09304"
        SQLSTR &= ",tb1.H09404 As tb1_H09404"
        SQLSTR &= ",tb1.H09504 As tb1_H09504"
        SQLSTR &= ",tb1.H09604 As tb1_H09604"
        SQLSTR &= ",tb1.H09704 As tb1_H09704"
        SQLSTR &= ",tb1.H09804 As tb1_H09804"
        SQLSTR &= ",tb1.H09904 As tb1_H09904"
        SQLSTR &= ",tb1.H10004 As tb1_H10004"
        SQLSTR &= ",tb1.H091I As tb1_H091I"
        SQLSTR &= ",tb1.H092I As tb1_H092I"
        SQLSTR &= ",tb1.H093I As tb1_H093I"
        SQLSTR &= ",tb1.H094I As tb1_H094I"
        SQLSTR &= ",tb1.H095I As tb1_H095I"
        SQLSTR &= ",tb1.H096I As tb1_H096I"
        SQLSTR &= ",tb1.H097I As tb1_H097I"
        SQLSTR &= ",tb1.H098I As tb1_H098I"
        SQLSTR &= ",tb1.H099I As tb1_H099I"
        SQLSTR &= ",tb1.H100I As tb1_H100I"

        '--- 106-175
        SQLSTR &= ",tb2.H13101 As tb2_H13101"
        SQLSTR &= ",tb2.H13201 As tb2_H13201"
        SQLSTR &= ",tb2.H13301 As tb2_H13301"
        SQLSTR &= ",tb2.H13401 As tb2_H13401"
        SQLSTR &= ",tb2.H13501 As tb2_H13501"
        SQLSTR &= ",tb2.H13601 As tb2_H13601"
        SQLSTR &= ",tb2.H13701 As tb2_H13701"
        SQLSTR &= ",tb2.H13801 As tb2_H13801"
        SQLSTR &= ",tb2.H13901 As tb2_H13901"
        SQLSTR &= ",tb2.H14001 As tb2_H14001"
        SQLSTR &= ",tb2.H13102 As tb2_H13102"
        SQLSTR &= ",tb2.H13202 As tb2_H13202"
        SQLSTR &= ",tb2.H13302 As tb2_H13302"
        SQLSTR &= ",tb2.H13402 As tb2_H13402"
        SQLSTR &= ",tb2.H13502 As tb2_H13502"
        SQLSTR &= ",tb2.H13602 As tb2_H13602"
        SQLSTR &= ",tb2.H13702 As tb2_H13702"
        SQLSTR &= ",tb2.H13802 As tb2_H13802"
        SQLSTR &= ",tb2.H13902 As tb2_H13902"
        SQLSTR &= ",tb2.H14002 As tb2_H14002"
        SQLSTR &= ",tb2.H13103 As tb2_H13103"
        SQLSTR &= ",tb2.H13203 As tb2_H13203"
        SQLSTR &= ",tb2.H13303 As tb2_H13303"
        SQLSTR &= ",tb2.H13403 As tb2_H13403"
        SQLSTR &= ",tb2.H13503 As tb2_H13503"
        SQLSTR &= ",tb2.H13603 As tb2_H13603"
        SQLSTR &= ",tb2.H13703 As tb2_H13703"
        SQLSTR &= ",tb2.H13803 As tb2_H13803"
        SQLSTR &= ",tb2.H13903 As tb2_H13903"
        SQLSTR &= ",tb2.H14003 As tb2_H14003"
        SQLSTR &= ",tb2.H13104 As tb2_H13104"
        SQLSTR &= ",tb2.H13204 As tb2_H13204"
        SQLSTR &= ",tb2.H13304 As tb2_H13304"
        SQLSTR &= ",tb2.H13404 As tb2_H13404"
        SQLSTR &= ",tb2.H13504 As tb2_H13504"
        SQLSTR &= ",tb2.H13604 As tb2_H13604"
        SQLSTR &= ",tb2.H13704 As tb2_H13704"
        SQLSTR &= ",tb2.H13804 As tb2_H13804"
        SQLSTR &= ",tb2.H13904 As tb2_H13904"
        SQLSTR &= ",tb2.H14004 As tb2_H14004"
        SQLSTR &= ",tb2.H131I As tb2_H131I"
        SQLSTR &= ",tb2.H132I As tb2_H132I"
        SQLSTR &= ",tb2.H133I As tb2_H133I"
        SQLSTR &= ",tb2.H134I As tb2_H134I"
        SQLSTR &= ",tb2.H135I As tb2_H135I"
        SQLSTR &= ",tb2.H136I As tb2_H136I"
        SQLSTR &= ",tb2.H137I As tb2_H137I"
        SQLSTR &= ",tb2.H138I As tb2_H138I"
        SQLSTR &= ",tb2.H139I As tb2_H139I"
        SQLSTR &= ",tb2.H140I As tb2_H140I"
        SQLSTR &= " from 様式23HF04N As tb1 "
        ' The inner join on year, prefecture and insurer number keeps only insurers that have rows
        ' in both tables.
        SQLSTR &= " inner join 様式23HF042N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' 県集計保険者 is joined on year and insurer code only, so it filters rows rather than adding
        ' output columns.
        SQLSTR &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"
        SQLSTR &= "  where  tb3.DIV='K'"
        SQLSTR &= "   and   tb3.集計SEL01=1"
        ' The year is embedded as a quoted literal, with any single quote doubled so it cannot end
        ' the literal early.
        SQLSTR &= "   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' The prefecture goes through Val and then CLng, so it is embedded as a bare number, for
        ' example "13" becomes 13 and non-numeric text becomes 0.
        SQLSTR &= "   and   tb1.都道府県番号=" & CLng(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & ""
        SQLSTR &= "   and   tb1.保険者番号<>0 "
        ' Sorting on the three key columns fixes the line order of the file.
        SQLSTR &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        rc = False

        ' Passing False overwrites any existing file at pPATH. This happens before the Try, so if
        ' the file cannot be opened the exception escapes without the method-name prefix or the
        ' Finally cleanup.
        writer = New System.IO.StreamWriter(pPATH, False, ENC)
        f_Open = True

        Try
            ' OUTCNT is a class member, so it is reset here and read again in the Finally block to
            ' decide whether to keep the file.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQLSTR)
            ' When the query returns no rows, the loop is skipped, the empty file is closed, and
            ' the Finally block then deletes it because OUTCNT is still 0.
            If RS.HasRows Then
                Do Until RS.Read = False
                    ' pﾈﾝﾄﾞ must convert implicitly to a Date. If it does not, the cast throws on
                    ' the first row and the error is rewrapped by the Catch below.
                    Dim prNeng As Date = pﾈﾝﾄﾞ
                    ' Looks up OLDHCD in 保険者マスタ for this insurer through Refer. A result of "0" is
                    ' then cleared so that it counts as no replacement.
                    Dim NewHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If NewHCD = "0" Then
                        NewHCD = ""
                    End If
                    ' Uses the looked-up code when there is one, otherwise the insurer number from
                    ' the row.
                    Dim wHCD As String = If(NewHCD <> "", NewHCD, RS("tb1_保険者番号"))

                    OUTSTR = ""
                    ' Two-digit year. For example, a year value of 2016/04/01 formats as "16" and
                    ' stays "16"; the Val and "00" round trip keeps a leading zero, so 2005 gives
                    ' "05".
                    OUTSTR &= Val(prNeng.ToString("yy")).ToString("00")
                    OUTSTR &= "," & Val(RS("tb1_都道府県番号")).ToString("00")
                    ' Pads the insurer code to at least three digits, so 7 becomes "007", while
                    ' 1234 keeps all four digits.
                    OUTSTR &= "," & Val(wHCD).ToString("000")
                    ' The text column is wrapped in double quotes only when it is non-empty; an
                    ' empty value leaves an empty field between the commas.
                    OUTSTR &= "," & If(RS("tb1_H01001") <> "", """" & RS("tb1_H01001") & """", "")                    '自治体コード
                    ' Numeric columns go through Val, so each is written as a plain number with no
                    ' quotes or padding.
                    OUTSTR &= "," & Val(RS("tb1_H09101"))
                    OUTSTR &= "," & Val(RS("tb1_H09201"))
                    OUTSTR &= "," & Val(RS("tb1_H09301"))
                    OUTSTR &= "," & Val(RS("tb1_H09401"))
                    OUTSTR &= "," & Val(RS("tb1_H09501"))
                    OUTSTR &= "," & Val(RS("tb1_H09601"))
                    OUTSTR &= "," & Val(RS("tb1_H09701"))
                    OUTSTR &= "," & Val(RS("tb1_H09801"))
                    OUTSTR &= "," & Val(RS("tb1_H09901"))
                    OUTSTR &= "," & Val(RS("tb1_H10001"))
                    OUTSTR &= "," & Val(RS("tb2_H13101"))
                    OUTSTR &= "," & Val(RS("tb2_H13201"))
                    OUTSTR &= "," & Val(RS("tb2_H13301"))
                    OUTSTR &= "," & Val(RS("tb2_H13401"))
                    OUTSTR &= "," & Val(RS("tb2_H13501"))
                    OUTSTR &= "," & Val(RS("tb2_H13601"))
                    OUTSTR &= "," & Val(RS("tb2_H13701"))
                    OUTSTR &= "," & Val(RS("tb2_H13801"))
                    OUTSTR &= "," & Val(RS("tb2_H13901"))
                    OUTSTR &= "," & Val(RS("tb2_H14001"))

                    ' Block two repeats the layout of block one: one quoted text field, then ten
                    ' tb1 values and ten tb2 values, giving 21 fields per block.
                    OUTSTR &= "," & If(RS("tb1_H01002") <> "", """" & RS("tb1_H01002") & """", "")                    '点検様式種別２
                    OUTSTR &= "," & Val(RS("tb1_H09102"))
                    OUTSTR &= "," & Val(RS("tb1_H09202"))
                    OUTSTR &= "," & Val(RS("tb1_H09302"))
                    OUTSTR &= "," & Val(RS("tb1_H09402"))
                    OUTSTR &= "," & Val(RS("tb1_H09502"))
                    OUTSTR &= "," & Val(RS("tb1_H09602"))
                    OUTSTR &= "," & Val(RS("tb1_H09702"))
                    OUTSTR &= "," & Val(RS("tb1_H09802"))
                    OUTSTR &= "," & Val(RS("tb1_H09902"))
                    OUTSTR &= "," & Val(RS("tb1_H10002"))
                    OUTSTR &= "," & Val(RS("tb2_H13102"))
                    OUTSTR &= "," & Val(RS("tb2_H13202"))
                    OUTSTR &= "," & Val(RS("tb2_H13302"))
                    OUTSTR &= "," & Val(RS("tb2_H13402"))
                    OUTSTR &= "," & Val(RS("tb2_H13502"))
                    OUTSTR &= "," & Val(RS("tb2_H13602"))
                    OUTSTR &= "," & Val(RS("tb2_H13702"))
                    OUTSTR &= "," & Val(RS("tb2_H13802"))
                    OUTSTR &= "," & Val(RS("tb2_H13902"))
                    OUTSTR &= "," & Val(RS("tb2_H14002"))

                    ' Block three uses the same 21-field layout, taking the columns that end in
                    ' 03.
                    OUTSTR &= "," & If(RS("tb1_H01003") <> "", """" & RS("tb1_H01003") & """", "")                    '点検様式種別３
                    OUTSTR &= "," & Val(RS("tb1_H09103"))
                    OUTSTR &= "," & Val(RS("tb1_H09203"))
                    OUTSTR &= "," & Val(RS("tb1_H09303"))
                    OUTSTR &= "," & Val(RS("tb1_H09403"))
                    OUTSTR &= "," & Val(RS("tb1_H09503"))
                    OUTSTR &= "," & Val(RS("tb1_H09603"))
                    OUTSTR &= "," & Val(RS("tb1_H09703"))
                    OUTSTR &= "," & Val(RS("tb1_H09803"))
                    OUTSTR &= "," & Val(RS("tb1_H09903"))
                    OUTSTR &= "," & Val(RS("tb1_H10003"))
                    OUTSTR &= "," & Val(RS("tb2_H13103"))
                    OUTSTR &= "," & Val(RS("tb2_H13203"))
                    OUTSTR &= "," & Val(RS("tb2_H13303"))
                    OUTSTR &= "," & Val(RS("tb2_H13403"))
                    OUTSTR &= "," & Val(RS("tb2_H13503"))
                    OUTSTR &= "," & Val(RS("tb2_H13603"))
                    OUTSTR &= "," & Val(RS("tb2_H13703"))
                    OUTSTR &= "," & Val(RS("tb2_H13803"))
                    OUTSTR &= "," & Val(RS("tb2_H13903"))
                    OUTSTR &= "," & Val(RS("tb2_H14003"))

                    ' Block four uses the same 21-field layout, taking the columns that end in 04.
                    ' The four blocks total 84 fields.
                    OUTSTR &= "," & If(RS("tb1_H01004") <> "", """" & RS("tb1_H01004") & """", "")                    '点検様式種別４
                    OUTSTR &= "," & Val(RS("tb1_H09104"))
                    OUTSTR &= "," & Val(RS("tb1_H09204"))
                    OUTSTR &= "," & Val(RS("tb1_H09304"))
                    OUTSTR &= "," & Val(RS("tb1_H09404"))
                    OUTSTR &= "," & Val(RS("tb1_H09504"))
                    OUTSTR &= "," & Val(RS("tb1_H09604"))
                    OUTSTR &= "," & Val(RS("tb1_H09704"))
                    OUTSTR &= "," & Val(RS("tb1_H09804"))
                    OUTSTR &= "," & Val(RS("tb1_H09904"))
                    OUTSTR &= "," & Val(RS("tb1_H10004"))
                    OUTSTR &= "," & Val(RS("tb2_H13104"))
                    OUTSTR &= "," & Val(RS("tb2_H13204"))
                    OUTSTR &= "," & Val(RS("tb2_H13304"))
                    OUTSTR &= "," & Val(RS("tb2_H13404"))
                    OUTSTR &= "," & Val(RS("tb2_H13504"))
                    OUTSTR &= "," & Val(RS("tb2_H13604"))
                    OUTSTR &= "," & Val(RS("tb2_H13704"))
                    OUTSTR &= "," & Val(RS("tb2_H13804"))
                    OUTSTR &= "," & Val(RS("tb2_H13904"))
                    OUTSTR &= "," & Val(RS("tb2_H14004"))

                    OUTSTR &= "," & Val(RS("tb1_H091I"))
                    OUTSTR &= "," & Val(RS("tb1_H092I"))
                    OUTSTR &= "," & Val(RS("tb1_H093I"))
                    OUTSTR &= "," & Val(RS("tb1_H094I"))
                    OUTSTR &= "," & Val(RS("tb1_H095I"))
                    OUTSTR &= "," & Val(RS("tb1_H096I"))
                    OUTSTR &= "," & Val(RS("tb1_H097I"))
                    OUTSTR &= "," & Val(RS("tb1_H098I"))
                    OUTSTR &= "," & Val(RS("tb1_H099I"))
                    OUTSTR &= "," & Val(RS("tb1_H100I"))
                    OUTSTR &= "," & Val(RS("tb2_H131I"))
                    OUTSTR &= "," & Val(RS("tb2_H132I"))
                    OUTSTR &= "," & Val(RS("tb2_H133I"))
                    OUTSTR &= "," & Val(RS("tb2_H134I"))
                    OUTSTR &= "," & Val(RS("tb2_H135I"))
                    OUTSTR &= "," & Val(RS("tb2_H136I"))
                    OUTSTR &= "," & Val(RS("tb2_H137I"))
                    OUTSTR &= "," & Val(RS("tb2_H138I"))
                    OUTSTR &= "," & Val(RS("tb2_H139I"))
                    OUTSTR &= "," & Val(RS("tb2_H140I"))
                    ' The finished line is passed through CNM_CUT before being written, and OUTCNT
                    ' counts each line written.
                    writer.WriteLine(CNM_CUT(OUTSTR))
                    OUTCNT = OUTCNT + 1

                Loop
            End If
            ' The file is closed here on success, and f_Open is cleared so the Finally block does
            ' not close it a second time.
            writer.Close()
            f_Open = False

            ' Set only after the loop finishes and the file is closed.
            rc = True
        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original exception as the
            ' inner exception, so callers see where it failed.
            Throw New Exception("基FD023F4続国 " & ex.Message, ex)
        Finally
            ' Closes the file only when an exception left it open.
            If f_Open = True Then
                writer.Close()
            End If
            ' An empty run (no rows, or a failure before the first row was written) deletes the
            ' file. Otherwise the rows are added to CHKCNT; after a mid-loop failure this means a
            ' partial file is kept and its rows are counted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader stays Nothing if the query call itself threw, so it is checked before
            ' Dispose.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try

        Return rc

    End Function
    '*** 2017/03/10 基金個表－４ 追加対応 E N D ***

End Class
