' Exports, for one year and one prefecture number, a comma-separated text file with one line per
' insurer from the joined 様式24HF03 and 様式24HF032 tables. Only insurers that 県集計保険者 marks with DIV
' 'K' and 集計SEL01 = 1 are included. Each query row becomes an 88-field line: year, prefecture,
' insurer number, then four blocks of one quoted text field and twenty numeric fields, then the
' input flag. Each line is passed through CNM_CUT and then written. The class-level OUTCNT counts
' this call's lines and is added to CHKCNT only when at least one line was written; otherwise the
' output file is deleted.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text

Partial Public Class FPDCLASSck

    '1)入力基本情報(様式２−４F03−国）
    Public Function 基FD024F3国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        ' OpenFlg stays True while sw is open and has not been closed by the normal path, so the
        ' Finally block knows whether it must close the writer itself.
        Dim OpenFlg As Boolean = False
        ' Holds the number looked up in 保険者マスタ for the current row, or an empty string when the
        ' lookup gives none.
        Dim wHokensya As String
        ' KEYDATA holds the single output line being assembled for the current row.
        Dim KEYDATA As String = ""
        Dim SQLstr As String = ""

        ' The select list follows the output field order: four blocks with column suffixes 01 to
        ' 04, each one text column H010xx followed by twenty numeric columns taken from both
        ' tables. The reader below fetches values by these aliases, so the tb1_/tb2_ prefixes must
        ' match the names used there.
        SQLstr = "select "
        SQLstr &= " tb1.年度 As tb1_年度"
        SQLstr &= ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLstr &= ",tb1.保険者番号 As tb1_保険者番号"
        SQLstr &= ",tb1.H01001 As tb1_H01001"
        SQLstr &= ",tb1.H07101 As tb1_H07101"
        SQLstr &= ",tb1.H07801 As tb1_H07801"
        SQLstr &= ",tb1.H07901 As tb1_H07901"
        SQLstr &= ",tb1.H08001 As tb1_H08001"
        SQLstr &= ",tb2.H11101 As tb2_H11101"
        SQLstr &= ",tb2.H11801 As tb2_H11801"
        SQLstr &= ",tb2.H11901 As tb2_H11901"
        SQLstr &= ",tb2.H12001 As tb2_H12001"
        SQLstr &= ",tb1.H08101 As tb1_H08101"
        SQLstr &= ",tb1.H08801 As tb1_H08801"
        SQLstr &= ",tb1.H08901 As tb1_H08901"
        SQLstr &= ",tb1.H09001 As tb1_H09001"
        SQLstr &= ",tb2.H09101 As tb2_H09101"
        SQLstr &= ",tb2.H09801 As tb2_H09801"
        SQLstr &= ",tb2.H09901 As tb2_H09901"
        SQLstr &= ",tb2.H10001 As tb2_H10001"
        SQLstr &= ",tb2.H10101 As tb2_H10101"
        SQLstr &= ",tb2.H10801 As tb2_H10801"
        SQLstr &= ",tb2.H10901 As tb2_H10901"
        SQLstr &= ",tb2.H11001 As tb2_H11001"
        SQLstr &= ",tb1.H01002 As tb1_H01002"
        SQLstr &= ",tb1.H07102 As tb1_H07102"
        SQLstr &= ",tb1.H07802 As tb1_H07802"
        SQLstr &= ",tb1.H07902 As tb1_H07902"
        SQLstr &= ",tb1.H08002 As tb1_H08002"
        SQLstr &= ",tb2.H11102 As tb2_H11102"
        SQLstr &= ",tb2.H11802 As tb2_H11802"
        SQLstr &= ",tb2.H11902 As tb2_H11902"
        SQLstr &= ",tb2.H12002 As tb2_H12002"
        SQLstr &= ",tb1.H08102 As tb1_H08102"
        SQLstr &= ",tb1.H08802 As tb1_H08802"
        SQLstr &= ",tb1.H08902 As tb1_H08902"
        SQLstr &= ",tb1.H09002 As tb1_H09002"
        SQLstr &= ",tb2.H09102 As tb2_H09102"
        SQLstr &= ",tb2.H09802 As tb2_H09802"
        SQLstr &= ",tb2.H09902 As tb2_H09902"
        SQLstr &= ",tb2.H10002 As tb2_H10002"
        SQLstr &= ",tb2.H10102 As tb2_H10102"
        SQLstr &= ",tb2.H10802 As tb2_H10802"
        SQLstr &= ",tb2.H10902 As tb2_H10902"
        SQLstr &= ",tb2.H11002 As tb2_H11002"
        SQLstr &= ",tb1.H01003 As tb1_H01003"
        SQLstr &= ",tb1.H07103 As tb1_H07103"
        SQLstr &= ",tb1.H07803 As tb1_H07803"
        SQLstr &= ",tb1.H07903 As tb1_H07903"
        SQLstr &= ",tb1.H08003 As tb1_H08003"
        SQLstr &= ",tb2.H11103 As tb2_H11103"
        SQLstr &= ",tb2.H11803 As tb2_H11803"
        SQLstr &= ",tb2.H11903 As tb2_H11903"
        SQLstr &= ",tb2.H12003 As tb2_H12003"
        SQLstr &= ",tb1.H08103 As tb1_H08103"
        SQLstr &= ",tb1.H08803 As tb1_H08803"
        SQLstr &= ",tb1.H08903 As tb1_H08903"
        SQLstr &= ",tb1.H09003 As tb1_H09003"
        SQLstr &= ",tb2.H09103 As tb2_H09103"
        SQLstr &= ",tb2.H09803 As tb2_H09803"
        SQLstr &= ",tb2.H09903 As tb2_H09903"
        SQLstr &= ",tb2.H10003 As tb2_H10003"
        SQLstr &= ",tb2.H10103 As tb2_H10103"
        SQLstr &= ",tb2.H10803 As tb2_H10803"
        SQLstr &= ",tb2.H10903 As tb2_H10903"
        SQLstr &= ",tb2.H11003 As tb2_H11003"
        SQLstr &= ",tb1.H01004 As tb1_H01004"
        SQLstr &= ",tb1.H07104 As tb1_H07104"
        SQLstr &= ",tb1.H07804 As tb1_H07804"
        SQLstr &= ",tb1.H07904 As tb1_H07904"
        SQLstr &= ",tb1.H08004 As tb1_H08004"
        SQLstr &= ",tb2.H11104 As tb2_H11104"
        SQLstr &= ",tb2.H11804 As tb2_H11804"
        SQLstr &= ",tb2.H11904 As tb2_H11904"
        SQLstr &= ",tb2.H12004 As tb2_H12004"
        SQLstr &= ",tb1.H08104 As tb1_H08104"
        SQLstr &= ",tb1.H08804 As tb1_H08804"
        SQLstr &= ",tb1.H08904 As tb1_H08904"
        SQLstr &= ",tb1.H09004 As tb1_H09004"
        SQLstr &= ",tb2.H09104 As tb2_H09104"
        SQLstr &= ",tb2.H09804 As tb2_H09804"
        SQLstr &= ",tb2.H09904 As tb2_H09904"
        SQLstr &= ",tb2.H10004 As tb2_H10004"
        SQLstr &= ",tb2.H10104 As tb2_H10104"
        SQLstr &= ",tb2.H10804 As tb2_H10804"
        SQLstr &= ",tb2.H10904 As tb2_H10904"
        SQLstr &= ",tb2.H11004 As tb2_H11004"
        ' The input flag comes from tb2 and becomes the last, 88th, field.
        SQLstr &= ",tb2.入力フラグ As tb2_入力フラグ"

        SQLstr &= " from 様式24HF03 As tb1 "
        ' Both joins are inner joins. An insurer with no 様式24HF032 row for the same year,
        ' prefecture and insurer number produces no output line. The same happens when it has no
        ' matching 県集計保険者 row for the year.
        SQLstr &= " inner join 様式24HF032 As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' tb3 is matched on year and insurer number only, not on prefecture.
        SQLstr &= " inner join 県集計保険者 As tb3 On tb1.年度 = tb3.NENDO And tb1.保険者番号 = tb3.HCD"

        ' The year is embedded as a quoted literal with each single quote doubled so it cannot end
        ' the literal early. The prefecture goes through Val and CStr, so "13" stays 13 and
        ' non-numeric input becomes 0. Rows with insurer number 0 are excluded.
        SQLstr &= "  where " & " " & "tb3.DIV='K'" & " " & "  and" & " " &
                "  tb3.集計SEL01=1" & " " & "  and" & " " &
                "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'" & " " & "  and" & " " &
                "  tb1.都道府県番号=" & CStr(Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)) & " " & "  and" & " " &
                "  tb1.保険者番号<>0 "

        ' Lines come out in ascending order of the database insurer number, even when a looked-up
        ' number from 保険者マスタ is written in its place.
        SQLstr &= " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        ' Declared outside Try and set to Nothing so the Finally block disposes it only when
        ' ExecuteSql2 actually returned a reader.
        Dim dr As Odbc.OdbcDataReader = Nothing

        ' Only the two-digit year of this Date is used, for the first output field.
        Dim wNENDO As Date

        ' The file is overwritten (append is False) and written in code page 932, Shift_JIS. The
        ' writer is created before Try, so a failure here propagates unwrapped and skips the
        ' Finally cleanup.
        Dim sw As New StreamWriter(pPATH, False,
                                   System.Text.Encoding.GetEncoding(932))
        OpenFlg = True
        Try
            ' OUTCNT is shared class state; resetting it here makes the Finally block judge only
            ' the lines written by this call.
            OUTCNT = 0

            dr = DBC.ExecuteSql2(SQLstr)
            ' With no rows nothing is written and OUTCNT stays 0, so the Finally block deletes the
            ' empty file while the function still returns True.
            If dr.HasRows Then
                While (dr.Read())
                    ' pﾈﾝﾄﾞ is converted to Date by implicit conversion on every row; a value that
                    ' cannot convert raises an exception that the Catch wraps.
                    wNENDO = pﾈﾝﾄﾞ
                    ' Asks Refer for column OLDHCD of 保険者マスタ where HCD equals the row's insurer
                    ' number; a returned "0" is treated the same as no value.
                    wHokensya = Refer("保険者マスタ", "OLDHCD", "HCD=" & dr("tb1_保険者番号"))
                    If wHokensya = "0" Then wHokensya = ""
                    ' The looked-up number is written when present, otherwise the row's own
                    ' insurer number; for example, an empty lookup with insurer 45 writes "045".
                    Dim wHCD As String = If(wHokensya <> "", wHokensya, dr("tb1_保険者番号"))

                    ' After the three key fields, the four H010xx text fields are wrapped in
                    ' double quotes only when non-empty, leaving nothing between the commas when
                    ' empty. Every other column passes through Val, so empty or non-numeric text
                    ' is written as 0.
                    KEYDATA = ""

                    ' The first field has no leading comma, and every later field is appended as a
                    ' comma plus its value. A year ending in 07 gives "07" through Val and the
                    ' "00" format. Prefecture 3 is written "03"; numbers wider than a format keep
                    ' all their digits, so insurer 1234 stays "1234".
                    KEYDATA &= Val(wNENDO.ToString("yy")).ToString("00")

                    '2.「都道府県番号」
                    KEYDATA &= "," & Val(dr("tb1_都道府県番号")).ToString("00")

                    '3.「保険者番号」
                    KEYDATA &= "," & Val(wHCD).ToString("000")

                    '4.「H01001」
                    KEYDATA &= "," & If(dr("tb1_H01001") <> "", """" & dr("tb1_H01001") & """", "")

                    '5.「H07101」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07101")))

                    '6.「H07801」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07801")))

                    '7.「H07901」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07901")))

                    '8.「H08001」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08001")))

                    '9.「H11101」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11101")))

                    '10.「H11801」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11801")))

                    '11.「H11901」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11901")))

                    '12.「H12001」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H12001")))

                    '13.「H08101」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08101")))

                    '14.「H08801」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08801")))

                    '15.「H08901」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08901")))

                    '16.「H09001」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H09001")))

                    '17.「H09101」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09101")))

                    '18.「H09801」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09801")))

                    '19.「H09901」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09901")))

                    '20.「H10001」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10001")))

                    '21.「H10101」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10101")))

                    '22.「H10801」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10801")))

                    '23.「H10901」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10901")))

                    '24.「H11001」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11001")))

                    '25.「H01002」
                    KEYDATA &= "," & If(dr("tb1_H01002") <> "", """" & dr("tb1_H01002") & """", "")

                    '26.「H07102」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07102")))

                    '27.「H07802」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07802")))

                    '28.「H07902」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07902")))

                    '29.「H08002」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08002")))

                    '30.「H11102」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11102")))

                    '31.「H11802」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11802")))

                    '32.「H11902」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11902")))

                    '33.「H12002」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H12002")))

                    '34.「H08102」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08102")))

                    '35.「H08802」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08802")))

                    '36.「H08902」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08902")))

                    '37.「H09002」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H09002")))

                    '38.「H09102」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09102")))

                    '39.「H09802」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09802")))

                    '40.「H09902」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09902")))

                    '41.「H10002」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10002")))

                    '42.「H10102」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10102")))

                    '43.「H10802」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10802")))

                    '44.「H10902」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10902")))

                    '45.「H11002」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11002")))

                    '46.「H01003」
                    KEYDATA &= "," & If(dr("tb1_H01003") <> "", """" & dr("tb1_H01003") & """", "")

                    '47.「H07103」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07103")))

                    '48.「H07803」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07803")))

                    '49.「H07903」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07903")))

                    '50.「H08003」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08003")))

                    '51.「H11103」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11103")))

                    '52.「H11803」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11803")))

                    '53.「H11903」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11903")))

                    '54.「H12003」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H12003")))

                    '55.「H08103」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08103")))

                    '56.「H08803」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08803")))

                    '57.「H08903」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08903")))

                    '58.「H09003」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H09003")))

                    '59.「H09103」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09103")))

                    '60.「H09803」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09803")))

                    '61.「H09903」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09903")))

                    '62.「H10003」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10003")))

                    '63.「H10103」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10103")))

                    '64.「H10803」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10803")))

                    '65.「H10903」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10903")))

                    '66.「H11003」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11003")))

                    '67.「H01004」
                    KEYDATA &= "," & If(dr("tb1_H01004") <> "", """" & dr("tb1_H01004") & """", "")

                    '68.「H07104」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07104")))

                    '69.「H07804」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07804")))

                    '70.「H07904」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H07904")))

                    '71.「H08004」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08004")))

                    '72.「H11104」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11104")))

                    '73.「H11804」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11804")))

                    '74.「H11904」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11904")))

                    '75.「H12004」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H12004")))

                    '76.「H08104」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08104")))

                    '77.「H08804」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08804")))

                    '78.「H08904」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H08904")))

                    '79.「H09004」
                    KEYDATA &= "," & CStr(Val(dr("tb1_H09004")))

                    '80.「H09104」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09104")))

                    '81.「H09804」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09804")))

                    '82.「H09904」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H09904")))

                    '83.「H10004」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10004")))

                    '84.「H10104」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10104")))

                    '85.「H10804」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10804")))

                    '86.「H10904」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H10904")))

                    '87.「H11004」
                    KEYDATA &= "," & CStr(Val(dr("tb2_H11004")))

                    '88.「入力フラグ」
                    KEYDATA &= "," & CStr(Val(dr("tb2_入力フラグ")))

                    ' The line goes through CNM_CUT before writing. OUTCNT rises only after
                    ' WriteLine returns, so it counts lines actually handed to the writer.
                    sw.WriteLine(CNM_CUT(KEYDATA))
                    OUTCNT += 1
                End While
            End If

            ' Closing on the success path and then clearing OpenFlg keeps the Finally block from
            ' closing the writer a second time.
            sw.Close()
            OpenFlg = False
            ' True is returned both when lines were written and when the query found nothing;
            ' failures surface only as exceptions.
            Return True
        Catch ex As Exception
            ' The rethrown exception carries the method name as a message prefix and keeps the
            ' original exception as InnerException.
            Throw New Exception("基FD024F3国 " & ex.Message, ex)
        Finally
            ' OpenFlg is still True here only when an exception occurred after the writer opened,
            ' so the file is closed before any deletion attempt below.
            If OpenFlg Then
                sw.Close()
            End If
            ' When no line was written the file is removed, so callers find no empty output;
            ' otherwise this call's count is added to CHKCNT. If an exception occurs after some
            ' lines were written, OUTCNT is above 0, so the partial file stays and its lines are
            ' still added.
            If OUTCNT = 0 And File.Exists(pPATH) Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed last, after the writer and file handling, whether the method
            ' returned or threw.
            If dr IsNot Nothing Then
                dr.Dispose()
            End If
        End Try
    End Function

End Class
