' Exports one year's rows of 様式22H for one prefecture number to a comma-separated text file at
' pPATH, encoded in code page 932 (Shift-JIS). An SQL string keeps only insurers listed in 県集計保険者
' with DIV='K' and 集計SEL01=1, and DBC.ExecuteSql2 runs it. Each row becomes one line of 95 fields,
' with the insurer number replaced by the OLDHCD that Refer returns for it when that value is not
' "0". The shared counter OUTCNT is reset and counted on each call and added to CHKCNT only on
' success. Finally deletes the file when no line was written or an exception occurred.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.Odbc


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' 基FD022国
    ''' </summary>
    Public Function 基FD022国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' Starts as Nothing so Finally can tell whether the query returned a reader before it
        ' disposes of it.
        Dim RS As OdbcDataReader = Nothing
        Dim sqlStr As String = ""
        Dim fD As String = ""
        ' The Try block only clears this flag after the whole file has been written and closed;
        ' Finally reads it to decide whether to close the writer and delete the file.
        Dim sqlerr As Boolean = False

        ' Each column gets the alias prefix tb1_, and the loop reads fields by that alias, so
        ' renaming a column here means changing the matching RS("tb1_...") lookup too.
        sqlStr = "select "
        sqlStr = sqlStr & " tb1.年度 As tb1_年度"
        sqlStr = sqlStr & ",tb1.都道府県番号 As tb1_都道府県番号"
        sqlStr = sqlStr & ",tb1.保険者番号 As tb1_保険者番号"
        sqlStr = sqlStr & ",tb1.H011 As tb1_H011"
        sqlStr = sqlStr & ",tb1.H012 As tb1_H012"
        sqlStr = sqlStr & ",tb1.H013 As tb1_H013"
        sqlStr = sqlStr & ",tb1.H014 As tb1_H014"
        sqlStr = sqlStr & ",tb1.H015 As tb1_H015"
        sqlStr = sqlStr & ",tb1.H016 As tb1_H016"
        sqlStr = sqlStr & ",tb1.H017 As tb1_H017"
        sqlStr = sqlStr & ",tb1.H018 As tb1_H018"
        sqlStr = sqlStr & ",tb1.H019 As tb1_H019"
        sqlStr = sqlStr & ",tb1.H020 As tb1_H020"
        sqlStr = sqlStr & ",tb1.H022 As tb1_H022"
        sqlStr = sqlStr & ",tb1.H013A As tb1_H013A"
        sqlStr = sqlStr & ",tb1.H014A As tb1_H014A"
        sqlStr = sqlStr & ",tb1.H015A As tb1_H015A"
        sqlStr = sqlStr & ",tb1.H016A As tb1_H016A"
        sqlStr = sqlStr & ",tb1.H013B As tb1_H013B"
        sqlStr = sqlStr & ",tb1.H014B As tb1_H014B"
        sqlStr = sqlStr & ",tb1.H015B As tb1_H015B"
        sqlStr = sqlStr & ",tb1.H016B As tb1_H016B"
        sqlStr = sqlStr & ",tb1.H041 As tb1_H041"
        sqlStr = sqlStr & ",tb1.H023 As tb1_H023"
        sqlStr = sqlStr & ",tb1.H024 As tb1_H024"
        sqlStr = sqlStr & ",tb1.H025 As tb1_H025"
        sqlStr = sqlStr & ",tb1.H026 As tb1_H026"
        sqlStr = sqlStr & ",tb1.H027 As tb1_H027"
        sqlStr = sqlStr & ",tb1.H028 As tb1_H028"
        sqlStr = sqlStr & ",tb1.H029 As tb1_H029"
        sqlStr = sqlStr & ",tb1.H030 As tb1_H030"
        sqlStr = sqlStr & ",tb1.H023A As tb1_H023A"
        sqlStr = sqlStr & ",tb1.H024A As tb1_H024A"
        sqlStr = sqlStr & ",tb1.H025A As tb1_H025A"
        sqlStr = sqlStr & ",tb1.H026A As tb1_H026A"
        sqlStr = sqlStr & ",tb1.H023B As tb1_H023B"
        sqlStr = sqlStr & ",tb1.H024B As tb1_H024B"
        sqlStr = sqlStr & ",tb1.H025B As tb1_H025B"
        sqlStr = sqlStr & ",tb1.H026B As tb1_H026B"
        sqlStr = sqlStr & ",tb1.H056 As tb1_H056"
        sqlStr = sqlStr & ",tb1.H057 As tb1_H057"
        sqlStr = sqlStr & ",tb1.H058 As tb1_H058"
        sqlStr = sqlStr & ",tb1.H059 As tb1_H059"
        sqlStr = sqlStr & ",tb1.H060 As tb1_H060"
        sqlStr = sqlStr & ",tb1.H071 As tb1_H071"
        sqlStr = sqlStr & ",tb1.H078 As tb1_H078"
        sqlStr = sqlStr & ",tb1.H079 As tb1_H079"
        sqlStr = sqlStr & ",tb1.H080 As tb1_H080"
        sqlStr = sqlStr & ",tb1.H081 As tb1_H081"
        sqlStr = sqlStr & ",tb1.H088 As tb1_H088"
        sqlStr = sqlStr & ",tb1.H089 As tb1_H089"
        sqlStr = sqlStr & ",tb1.H090 As tb1_H090"
        sqlStr = sqlStr & ",tb1.H081A As tb1_H081A"
        sqlStr = sqlStr & ",tb1.H088A As tb1_H088A"
        sqlStr = sqlStr & ",tb1.H089A As tb1_H089A"
        sqlStr = sqlStr & ",tb1.H090A As tb1_H090A"
        sqlStr = sqlStr & ",tb1.H081B As tb1_H081B"
        sqlStr = sqlStr & ",tb1.H088B As tb1_H088B"
        sqlStr = sqlStr & ",tb1.H089B As tb1_H089B"
        sqlStr = sqlStr & ",tb1.H090B As tb1_H090B"
        sqlStr = sqlStr & ",tb1.H091 As tb1_H091"
        sqlStr = sqlStr & ",tb1.H092 As tb1_H092"
        sqlStr = sqlStr & ",tb1.H092A As tb1_H092A"
        sqlStr = sqlStr & ",tb1.H092B As tb1_H092B"
        sqlStr = sqlStr & ",tb1.H094 As tb1_H094"
        sqlStr = sqlStr & ",tb1.H095 As tb1_H095"
        sqlStr = sqlStr & ",tb1.H095A As tb1_H095A"
        sqlStr = sqlStr & ",tb1.H095B As tb1_H095B"
        sqlStr = sqlStr & ",tb1.H097 As tb1_H097"
        sqlStr = sqlStr & ",tb1.H098 As tb1_H098"
        sqlStr = sqlStr & ",tb1.H098A As tb1_H098A"
        sqlStr = sqlStr & ",tb1.H098B As tb1_H098B"
        sqlStr = sqlStr & ",tb1.H100 As tb1_H100"
        sqlStr = sqlStr & ",tb1.H093 As tb1_H093"
        sqlStr = sqlStr & ",tb1.H096 As tb1_H096"
        sqlStr = sqlStr & ",tb1.H099 As tb1_H099"
        sqlStr = sqlStr & ",tb1.A111 As tb1_A111"
        sqlStr = sqlStr & ",tb1.A112 As tb1_A112"
        sqlStr = sqlStr & ",tb1.A112A As tb1_A112A"
        sqlStr = sqlStr & ",tb1.A112B As tb1_A112B"
        sqlStr = sqlStr & ",tb1.A114 As tb1_A114"
        sqlStr = sqlStr & ",tb1.A115 As tb1_A115"
        sqlStr = sqlStr & ",tb1.A115A As tb1_A115A"
        sqlStr = sqlStr & ",tb1.A115B As tb1_A115B"
        sqlStr = sqlStr & ",tb1.A117 As tb1_A117"
        sqlStr = sqlStr & ",tb1.A118 As tb1_A118"
        sqlStr = sqlStr & ",tb1.A118A As tb1_A118A"
        sqlStr = sqlStr & ",tb1.A118B As tb1_A118B"
        sqlStr = sqlStr & ",tb1.A120 As tb1_A120"
        sqlStr = sqlStr & ",tb1.A113 As tb1_A113"
        sqlStr = sqlStr & ",tb1.A116 As tb1_A116"
        sqlStr = sqlStr & ",tb1.A119 As tb1_A119"
        sqlStr = sqlStr & ",tb1.入力フラグ As tb1_入力フラグ"
        sqlStr = sqlStr & ",tb1.入力フラグ２ As tb1_入力フラグ２"
        sqlStr = sqlStr & ",tb1.入力フラグ３ As tb1_入力フラグ３"
        sqlStr = sqlStr & " from 様式22H As tb1 "


        ' The inner join drops any 様式22H row that has no 県集計保険者 entry with the same year and
        ' insurer code, before the DIV and 集計SEL01 filters are applied.
        sqlStr = sqlStr & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        sqlStr = sqlStr & "  where "
        sqlStr = sqlStr & " tb2.DIV='K' " 'V14.11.22
        sqlStr = sqlStr & "  and "
        sqlStr = sqlStr & "  tb2.集計SEL01=1 " 'V14.11.22
        sqlStr = sqlStr & "  and "


        ' Doubling each apostrophe keeps a year string such as O'X inside the quoted literal as
        ' O''X.
        sqlStr = sqlStr & "  tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' "
        sqlStr = sqlStr & "  and "
        ' Val makes the prefecture number a bare numeric literal: "13" gives 13, "13ab" gives 13,
        ' and a non-numeric string gives 0, which simply matches no rows.
        sqlStr = sqlStr & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " "

        sqlStr = sqlStr & "  and "
        ' Insurer number 0 is excluded, so no line in the file has insurer code 000 unless an old
        ' code maps to it.
        sqlStr = sqlStr & "  tb1.保険者番号<>0 "

        ' Year and prefecture are fixed by the WHERE clause, so the lines in the file come out in
        ' ascending insurer-number order.
        sqlStr = sqlStr & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "


        基FD022国 = False
        Dim ENC As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is created before the query runs, so any existing file at pPATH is truncated
        ' even if the query then fails. The empty file, or the partial one an exception leaves, is
        ' removed in Finally.
        Dim sw = New StreamWriter(pPATH, False, ENC)
        ' Set right after the writer exists so that any failure from here on makes Finally close
        ' the writer and delete the file.
        sqlerr = True

        Try


            ' OUTCNT is not local; it is reset for each call, and Finally uses it to decide
            ' between deleting the file and adding to CHKCNT.
            OUTCNT = 0

            'DB操作 R.4.11.06
            RS = DBC.ExecuteSql2(sqlStr)

            ' With no rows the loop is skipped and the writer is still closed normally; OUTCNT
            ' stays 0, so Finally deletes the empty file while the function returns True.
            If RS.HasRows Then
                Do Until RS.Read = False
                    ' With Option Strict Off, the year string is converted to a Date on each row;
                    ' a string that is not a date throws here, and the error is rewrapped below.
                    Dim ﾈﾝﾄﾞ As Date = pﾈﾝﾄﾞ
                    ' Looks up OLDHCD in 保険者マスタ by this row's insurer number; a result of "0" is
                    ' treated the same as no old code.
                    Dim moto_hcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    ' Ｈ２２.１１月１５日
                    If moto_hcd = "0" Then
                        moto_hcd = ""
                    End If
                    ' An empty old code falls back to the row's own insurer number; otherwise the
                    ' old code is written in field 3 in its place.
                    Dim kensaku As String = If(moto_hcd <> "", moto_hcd, RS("tb1_保険者番号"))

                    fD = ""
                    ' The year is reduced to two digits: a date in 2014 gives "14", and a year in
                    ' 2005 gives "05" through the "00" format.
                    fD = fD & Val(ﾈﾝﾄﾞ.ToString("yy")).ToString("00") '1.年度
                    fD = fD & "," & Val(RS("tb1_都道府県番号")).ToString("00") '2.都道府県番号
                    ' "000" pads but does not truncate: code 7 is written as 007, and 1234 stays
                    ' 1234.
                    fD = fD & "," & Val(kensaku).ToString("000") '3.保険者番号
                    ' The data fields are written as Val's numeric result with no padding, in the
                    ' order given by these lines rather than the SELECT order.
                    fD = fD & "," & Val(RS("tb1_H011")) '4.H011
                    fD = fD & "," & Val(RS("tb1_H012")) '5.H012
                    fD = fD & "," & Val(RS("tb1_H013")) '6.H013
                    fD = fD & "," & Val(RS("tb1_H014")) '7.H014
                    fD = fD & "," & Val(RS("tb1_H015")) '8.H015
                    fD = fD & "," & Val(RS("tb1_H016")) '9.H016
                    fD = fD & "," & Val(RS("tb1_H017")) '10.H017
                    fD = fD & "," & Val(RS("tb1_H018")) '11.H018
                    fD = fD & "," & Val(RS("tb1_H019")) '12.H019
                    fD = fD & "," & Val(RS("tb1_H020")) '13.H020
                    fD = fD & "," & Val(RS("tb1_H022")) '14.H022
                    fD = fD & "," & Val(RS("tb1_H013A")) '15.H013A
                    fD = fD & "," & Val(RS("tb1_H014A")) '16.H014A
                    fD = fD & "," & Val(RS("tb1_H015A")) '17.H015A
                    fD = fD & "," & Val(RS("tb1_H016A")) '18.H016A
                    fD = fD & "," & Val(RS("tb1_H013B")) '19.H013B
                    fD = fD & "," & Val(RS("tb1_H014B")) '20.H014B
                    fD = fD & "," & Val(RS("tb1_H015B")) '21.H015B
                    fD = fD & "," & Val(RS("tb1_H016B")) '22.H016B
                    fD = fD & "," & Val(RS("tb1_H023")) '23.H023
                    fD = fD & "," & Val(RS("tb1_H024")) '24.H024
                    fD = fD & "," & Val(RS("tb1_H025")) '25.H025
                    fD = fD & "," & Val(RS("tb1_H026")) '26.H026
                    fD = fD & "," & Val(RS("tb1_H027")) '27.H027
                    fD = fD & "," & Val(RS("tb1_H028")) '28.H028
                    fD = fD & "," & Val(RS("tb1_H029")) '29.H029
                    fD = fD & "," & Val(RS("tb1_H030")) '30.H030
                    ' H041 is selected right after H016B, but it is written here as field 31,
                    ' after H030; the file layout depends on this sequence, not on the query.
                    fD = fD & "," & Val(RS("tb1_H041")) '31.H041
                    fD = fD & "," & Val(RS("tb1_H023A")) '32.H023A
                    fD = fD & "," & Val(RS("tb1_H024A")) '33.H024A
                    fD = fD & "," & Val(RS("tb1_H025A")) '34.H025A
                    fD = fD & "," & Val(RS("tb1_H026A")) '35.H026A
                    fD = fD & "," & Val(RS("tb1_H023B")) '36.H023B
                    fD = fD & "," & Val(RS("tb1_H024B")) '37.H024B
                    fD = fD & "," & Val(RS("tb1_H025B")) '38.H025B
                    fD = fD & "," & Val(RS("tb1_H026B")) '39.H026B
                    fD = fD & "," & Val(RS("tb1_H056")) '40.H056
                    fD = fD & "," & Val(RS("tb1_H057")) '41.H057
                    fD = fD & "," & Val(RS("tb1_H058")) '42.H058
                    fD = fD & "," & Val(RS("tb1_H059")) '43.H059
                    fD = fD & "," & Val(RS("tb1_H060")) '44.H060
                    fD = fD & "," & Val(RS("tb1_H071")) '45.H071
                    fD = fD & "," & Val(RS("tb1_H078")) '46.H078
                    fD = fD & "," & Val(RS("tb1_H079")) '47.H079
                    fD = fD & "," & Val(RS("tb1_H080")) '48.H080
                    fD = fD & "," & Val(RS("tb1_H081")) '49.H081
                    fD = fD & "," & Val(RS("tb1_H088")) '50.H088
                    fD = fD & "," & Val(RS("tb1_H089")) '51.H089
                    fD = fD & "," & Val(RS("tb1_H090")) '52.H090
                    fD = fD & "," & Val(RS("tb1_H081A")) '53.H081A
                    fD = fD & "," & Val(RS("tb1_H088A")) '54.H088A
                    fD = fD & "," & Val(RS("tb1_H089A")) '55.H089A
                    fD = fD & "," & Val(RS("tb1_H090A")) '56.H090A
                    fD = fD & "," & Val(RS("tb1_H081B")) '57.H081B
                    fD = fD & "," & Val(RS("tb1_H088B")) '58.H088B
                    fD = fD & "," & Val(RS("tb1_H089B")) '59.H089B
                    fD = fD & "," & Val(RS("tb1_H090B")) '60.H090B
                    fD = fD & "," & Val(RS("tb1_H091")) '61.H091
                    fD = fD & "," & Val(RS("tb1_H092")) '62.H092
                    fD = fD & "," & Val(RS("tb1_H092A")) '63.H092A
                    fD = fD & "," & Val(RS("tb1_H092B")) '64.H092B
                    fD = fD & "," & Val(RS("tb1_H094")) '65.H094
                    fD = fD & "," & Val(RS("tb1_H095")) '66.H095
                    fD = fD & "," & Val(RS("tb1_H095A")) '67.H095A
                    fD = fD & "," & Val(RS("tb1_H095B")) '68.H095B
                    fD = fD & "," & Val(RS("tb1_H097")) '69.H097
                    fD = fD & "," & Val(RS("tb1_H098")) '70.H098
                    fD = fD & "," & Val(RS("tb1_H098A")) '71.H098A
                    fD = fD & "," & Val(RS("tb1_H098B")) '72.H098B
                    fD = fD & "," & Val(RS("tb1_H100")) '73.H100
                    fD = fD & "," & Val(RS("tb1_H093")) '74.H093
                    fD = fD & "," & Val(RS("tb1_H096")) '75.H096
                    fD = fD & "," & Val(RS("tb1_H099")) '76.H099
                    fD = fD & "," & Val(RS("tb1_A111")) '77.A111
                    fD = fD & "," & Val(RS("tb1_A112")) '78.A112
                    fD = fD & "," & Val(RS("tb1_A112A")) '79.A112A
                    fD = fD & "," & Val(RS("tb1_A112B")) '80.A112B
                    fD = fD & "," & Val(RS("tb1_A114")) '81.A114
                    fD = fD & "," & Val(RS("tb1_A115")) '82.A115
                    fD = fD & "," & Val(RS("tb1_A115A")) '83.A115A
                    fD = fD & "," & Val(RS("tb1_A115B")) '84.A115B
                    fD = fD & "," & Val(RS("tb1_A117")) '85.A117
                    fD = fD & "," & Val(RS("tb1_A118")) '86.A118
                    fD = fD & "," & Val(RS("tb1_A118A")) '87.A118A
                    fD = fD & "," & Val(RS("tb1_A118B")) '88.A118B
                    fD = fD & "," & Val(RS("tb1_A120")) '89.A120
                    fD = fD & "," & Val(RS("tb1_A113")) '90.A113
                    fD = fD & "," & Val(RS("tb1_A116")) '91.A116
                    fD = fD & "," & Val(RS("tb1_A119")) '92.A119
                    ' The three input flags end the line, which makes 95 fields in total, matching
                    ' the numbers in the trailing comments.
                    fD = fD & "," & Val(RS("tb1_入力フラグ")) '93.入力フラグ
                    fD = fD & "," & Val(RS("tb1_入力フラグ２")) '94.入力フラグ２
                    fD = fD & "," & Val(RS("tb1_入力フラグ３")) '95.入力フラグ３

                    ' The assembled line is passed through CNM_CUT before it is written, and
                    ' WriteLine adds the line terminator.
                    sw.WriteLine(CNM_CUT(fD))
                    OUTCNT += 1

                Loop

            End If
            ' Closing here flushes the file before Finally checks it, and clearing sqlerr next
            ' stops Finally from closing the writer a second time.
            sw.Close()
            sqlerr = False

            ' Finally still runs after this Return, so a call that wrote no lines returns True
            ' even though its file has been deleted.
            Return True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException; Finally runs before the new exception leaves the method.
            Throw New Exception("基FD022国 " & ex.Message, ex)

        Finally
            If sqlerr = True Then
                sw.Close()
            End If
            ' The file is deleted when nothing was written or when an exception occurred; Or
            ' evaluates both operands, which is harmless here.
            If (OUTCNT = 0 Or sqlerr = True) And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            ElseIf sqlerr = False Then
                ' Reached only on success with at least one line, so CHKCNT accumulates written
                ' lines across calls that share this instance.
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed in every path where the query returned one, including after
            ' an exception thrown while reading rows.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
    End Function

End Class
