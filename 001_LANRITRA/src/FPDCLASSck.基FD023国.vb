' Writes Shift_JIS CSV files from two survey tables for one year and prefecture, one line per
' selected insurer row. Each method builds a SQL string, runs it through DBC.ExecuteSql2, reads
' the rows with an ODBC data reader, replaces the insurer number with the OLDHCD value from 保険者マスタ
' when one is set, and passes each comma-joined line through CNM_CUT before writing it. Both
' methods reset OUTCNT, count each written line, and in Finally either delete an empty file or add
' OUTCNT to CHKCNT, so CHKCNT grows across calls. 基FD023国 covers the aggregated insurers of a
' prefecture with every value run through Val. 基FD02401 covers one insurer and starts each line
' with a quoted ID.
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' CSV出力
    ''' </summary>
    ''' <param name="pPATH">フルパス</param>
    ''' <param name="pﾈﾝﾄﾞ">年度</param>
    ''' <param name="pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ">都道府県番号</param>
    ''' <returns></returns>
    Public Function 基FD023国(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS1 As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wrLine As String = ""
        基FD023国 = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H011 As tb1_H011"
        SQLSTR = SQLSTR & ",tb1.H012 As tb1_H012"
        SQLSTR = SQLSTR & ",tb1.H013 As tb1_H013"
        SQLSTR = SQLSTR & ",tb1.H014 As tb1_H014"
        SQLSTR = SQLSTR & ",tb1.H015 As tb1_H015"
        SQLSTR = SQLSTR & ",tb1.H016 As tb1_H016"
        SQLSTR = SQLSTR & ",tb1.H017 As tb1_H017"
        SQLSTR = SQLSTR & ",tb1.H018 As tb1_H018"
        SQLSTR = SQLSTR & ",tb1.H019 As tb1_H019"
        SQLSTR = SQLSTR & ",tb1.H020 As tb1_H020"
        SQLSTR = SQLSTR & ",tb1.H022 As tb1_H022"
        SQLSTR = SQLSTR & ",tb1.H041 As tb1_H041"
        SQLSTR = SQLSTR & ",tb1.H023 As tb1_H023"
        SQLSTR = SQLSTR & ",tb1.H024 As tb1_H024"
        SQLSTR = SQLSTR & ",tb1.H025 As tb1_H025"
        SQLSTR = SQLSTR & ",tb1.H026 As tb1_H026"
        SQLSTR = SQLSTR & ",tb1.H027 As tb1_H027"
        SQLSTR = SQLSTR & ",tb1.H028 As tb1_H028"
        SQLSTR = SQLSTR & ",tb1.H029 As tb1_H029"
        SQLSTR = SQLSTR & ",tb1.H030 As tb1_H030"
        SQLSTR = SQLSTR & ",tb1.H056 As tb1_H056"
        SQLSTR = SQLSTR & ",tb1.H057 As tb1_H057"
        SQLSTR = SQLSTR & ",tb1.H058 As tb1_H058"
        SQLSTR = SQLSTR & ",tb1.H059 As tb1_H059"
        SQLSTR = SQLSTR & ",tb1.H060 As tb1_H060"
        SQLSTR = SQLSTR & ",tb1.H071 As tb1_H071"
        SQLSTR = SQLSTR & ",tb1.H078 As tb1_H078"
        SQLSTR = SQLSTR & ",tb1.H079 As tb1_H079"
        SQLSTR = SQLSTR & ",tb1.H080 As tb1_H080"
        SQLSTR = SQLSTR & ",tb1.H081 As tb1_H081"
        SQLSTR = SQLSTR & ",tb1.H088 As tb1_H088"
        SQLSTR = SQLSTR & ",tb1.H089 As tb1_H089"
        SQLSTR = SQLSTR & ",tb1.H090 As tb1_H090"
        SQLSTR = SQLSTR & ",tb1.H091 As tb1_H091"
        SQLSTR = SQLSTR & ",tb1.H092 As tb1_H092"
        SQLSTR = SQLSTR & ",tb1.H094 As tb1_H094"
        SQLSTR = SQLSTR & ",tb1.H095 As tb1_H095"
        SQLSTR = SQLSTR & ",tb1.H097 As tb1_H097"
        SQLSTR = SQLSTR & ",tb1.H098 As tb1_H098"
        SQLSTR = SQLSTR & ",tb1.H100 As tb1_H100"
        SQLSTR = SQLSTR & ",tb1.H093 As tb1_H093"
        SQLSTR = SQLSTR & ",tb1.H096 As tb1_H096"
        SQLSTR = SQLSTR & ",tb1.H099 As tb1_H099"
        SQLSTR = SQLSTR & ",tb1.A111 As tb1_A111"
        SQLSTR = SQLSTR & ",tb1.A112 As tb1_A112"
        SQLSTR = SQLSTR & ",tb1.A114 As tb1_A114"
        SQLSTR = SQLSTR & ",tb1.A115 As tb1_A115"
        SQLSTR = SQLSTR & ",tb1.A117 As tb1_A117"
        SQLSTR = SQLSTR & ",tb1.A118 As tb1_A118"
        SQLSTR = SQLSTR & ",tb1.A120 As tb1_A120"
        SQLSTR = SQLSTR & ",tb1.A113 As tb1_A113"
        SQLSTR = SQLSTR & ",tb1.A116 As tb1_A116"
        SQLSTR = SQLSTR & ",tb1.A119 As tb1_A119"
        SQLSTR = SQLSTR & ",tb1.入力フラグ As tb1_入力フラグ"
        SQLSTR = SQLSTR & ",tb1.入力フラグ２ As tb1_入力フラグ２"   'Ver2.0.0.2
        SQLSTR = SQLSTR & ",tb1.入力フラグ３ As tb1_入力フラグ３"   'Ver2.0.0.4
        SQLSTR = SQLSTR & " from 様式23H0 As tb1 "
        ' The join and the following where clause keep only insurers listed in 県集計保険者 for the same
        ' year with DIV 'K' and 集計SEL01 = 1. Quotes in the year are doubled. The prefecture goes
        ' through Val, so a non-numeric value becomes 0. Insurer number 0 is excluded.
        SQLSTR = SQLSTR & " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        'Ver4.0.1.2対応
        SQLSTR = SQLSTR & "  where  tb2.DIV='K'   and   tb2.集計SEL01=1   and   tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号<>0 "
        ' Sorting by year, prefecture and insurer number fixes the line order of the CSV.
        SQLSTR = SQLSTR & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        Dim FS As System.IO.FileStream
        Dim wr As System.IO.StreamWriter

        '書き込むファイルが既に存在している場合は、上書きする
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Append is False, so an existing file is overwritten. The writer opens before the Try, so
        ' an open failure is not wrapped with the method name and OUTCNT is not reset.
        wr = New System.IO.StreamWriter(pPATH, False, enc)
        Dim flgOutErr As Boolean = True

        Try
            ' OUTCNT counts lines for this call only. The Finally block uses it to choose between
            ' deleting the file and adding to CHKCNT.
            Me.OUTCNT = 0

            RS1 = Me.DBC.ExecuteSql2(SQLSTR)
            If RS1.HasRows Then
                While RS1.Read()
                    ' The parameter year is implicitly converted to DateTime, so it must parse as
                    ' a date. For example, "2023/04/01" gives "23" in the first column. A failed
                    ' conversion lands in the Catch.
                    Dim dtﾈﾝﾄﾞ As DateTime = pﾈﾝﾄﾞ
                    ' This is a per-row lookup of OLDHCD for the current insurer number. A result
                    ' of "0" counts as no old code, so strSK falls back to the current number. For
                    ' example, HCD 123 with OLDHCD 45 writes "045", and with OLDHCD "0" it writes
                    ' "123".
                    Dim wkhcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS1("tb1_保険者番号")) '注意
                    If wkhcd = "0" Then wkhcd = ""
                    Dim strSK As String
                    strSK = If(wkhcd <> "", wkhcd, RS1("tb1_保険者番号"))
                    wrLine = ""
                    ' "yy" yields two digits, and Val followed by "00" keeps them zero-padded. For
                    ' example, 2005 writes "05".
                    wrLine = wrLine & Val(dtﾈﾝﾄﾞ.ToString("yy")).ToString("00")
                    wrLine = wrLine & "," & Val(RS1("tb1_都道府県番号")).ToString("00")
                    ' "000" pads to at least three digits. For example, 7 becomes "007", while
                    ' 1234 stays "1234".
                    wrLine = wrLine & "," & Val(strSK).ToString("000")
                    ' Output order comes from this sequence, not from the select list. Columns are
                    ' read by alias, so H041 is written after H030 even though it is selected
                    ' after H022. Val turns each value into a number.
                    wrLine = wrLine & "," & Val(RS1("tb1_H011"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H012"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H013"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H014"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H015"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H016"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H017"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H018"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H019"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H020"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H022"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H023"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H024"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H025"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H026"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H027"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H028"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H029"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H030"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H041"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H056"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H057"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H058"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H059"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H060"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H071"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H078"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H079"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H080"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H081"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H088"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H089"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H090"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H091"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H092"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H094"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H095"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H097"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H098"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H100"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H093"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H096"))
                    wrLine = wrLine & "," & Val(RS1("tb1_H099"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A111"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A112"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A114"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A115"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A117"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A118"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A120"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A113"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A116"))
                    wrLine = wrLine & "," & Val(RS1("tb1_A119"))
                    wrLine = wrLine & "," & Val(RS1("tb1_入力フラグ"))
                    wrLine = wrLine & "," & Val(RS1("tb1_入力フラグ２"))
                    wrLine = wrLine & "," & Val(RS1("tb1_入力フラグ３"))    'Ver4.0.1.4対応
                    ' Each line passes through CNM_CUT before it is written. OUTCNT rises only
                    ' after a successful write.
                    wr.WriteLine(CNM_CUT(wrLine))
                    Me.OUTCNT = Me.OUTCNT + 1

                End While
            End If
            ' Closing here flushes the file on success. flgOutErr is then cleared so Finally does
            ' not close it again.
            wr.Close()
            flgOutErr = False
            基FD023国 = True
        Catch ex As Exception
            ' The new exception keeps the original as InnerException and prefixes the method name.
            ' Finally still runs before the exception leaves.
            Throw New Exception("基FD023国 " + ex.Message, ex)
        Finally
            ' On the error path the writer is still open, and it is closed here before the file
            ' can be deleted.
            If flgOutErr Then wr.Close()
            ' No rows, or a failure before the first line, leaves OUTCNT at 0, and the file is
            ' removed. Otherwise this call's line count is added to CHKCNT.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT
            End If
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Exports 様式24H0 rows for a single year, prefecture and insurer without the 県集計保険者 join. Each
    ''' line holds a quoted ID followed by eleven H values.
    ''' </summary>
    Public Function 基FD02401(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS1 As Odbc.OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wrLine As String = ""
        基FD02401 = False

        SQLSTR = "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.H011 As tb1_H011"
        SQLSTR = SQLSTR & ",tb1.H012 As tb1_H012"
        SQLSTR = SQLSTR & ",tb1.H013 As tb1_H013"
        SQLSTR = SQLSTR & ",tb1.H014 As tb1_H014"
        SQLSTR = SQLSTR & ",tb1.H015 As tb1_H015"
        SQLSTR = SQLSTR & ",tb1.H016 As tb1_H016"
        SQLSTR = SQLSTR & ",tb1.H017 As tb1_H017"
        SQLSTR = SQLSTR & ",tb1.H018 As tb1_H018"
        SQLSTR = SQLSTR & ",tb1.H019 As tb1_H019"
        SQLSTR = SQLSTR & ",tb1.H020 As tb1_H020"
        SQLSTR = SQLSTR & ",tb1.H022 As tb1_H022"
        SQLSTR = SQLSTR & " from 様式24H0 As tb1 "
        ' The insurer number goes through Val like the prefecture, so a non-numeric argument
        ' matches insurer 0.
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) '注意
        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        Dim FS As System.IO.FileStream
        Dim wr As System.IO.StreamWriter

        '書き込むファイルが既に存在している場合は、上書きする
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        wr = New System.IO.StreamWriter(pPATH, False, enc)
        Dim flgOutErr As Boolean = True

        Try
            Me.OUTCNT = 0

            ' The reader is kept in RS1 so that Finally can dispose it, whether the loop ends
            ' normally or through an exception.
            RS1 = Me.DBC.ExecuteSql2(SQLSTR)
            If RS1.HasRows Then
                While RS1.Read()
                    ' Here the year comes from the row, not the parameter, and is implicitly
                    ' converted to DateTime.
                    Dim dtﾈﾝﾄﾞ As DateTime = RS1("tb1_年度")
                    Dim ﾈﾝﾄﾞ As String = RS1("tb1_年度")
                    Dim ﾄﾄﾞｳﾌｹﾝ As String = RS1("tb1_都道府県番号")
                    Dim wkhcd As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS1("tb1_保険者番号")) '注意
                    If wkhcd = "0" Then wkhcd = ""
                    Dim strSK As String
                    strSK = If(wkhcd <> "", wkhcd, RS1("tb1_保険者番号"))

                    ' This uses the same old-code substitution as 基FD023国, padded to three digits.
                    Dim wHCD As String = Val(strSK).ToString("000")
                    wrLine = ""
                    ' The ID is "02401" followed by the last two digits of the four-digit year,
                    ' the two-digit prefecture and the three-digit insurer code. For example, year
                    ' 2023, prefecture 13 and insurer 5 give "024012313005" in double quotes.
                    wrLine = wrLine & """" & "02401" & dtﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) & Val(RS1("tb1_都道府県番号")).ToString("00") & wHCD & """"  'ID
                    ' Unlike 基FD023国, these values are not passed through Val. They are
                    ' concatenated in whatever string form the reader value converts to.
                    wrLine = wrLine & "," & RS1("tb1_H011")
                    wrLine = wrLine & "," & RS1("tb1_H012")
                    wrLine = wrLine & "," & RS1("tb1_H013")
                    wrLine = wrLine & "," & RS1("tb1_H014")
                    wrLine = wrLine & "," & RS1("tb1_H015")
                    wrLine = wrLine & "," & RS1("tb1_H016")
                    wrLine = wrLine & "," & RS1("tb1_H017")
                    wrLine = wrLine & "," & RS1("tb1_H018")
                    wrLine = wrLine & "," & RS1("tb1_H019")
                    wrLine = wrLine & "," & RS1("tb1_H020")
                    wrLine = wrLine & "," & RS1("tb1_H022")

                    wr.WriteLine(CNM_CUT(wrLine))
                    Me.OUTCNT = Me.OUTCNT + 1

                End While
            End If
            ' Success path: this closes and flushes the writer and clears flgOutErr.
            wr.Close()
            flgOutErr = False

        Catch ex As Exception
            ' Wrapping keeps the original exception as InnerException, and the Finally cleanup
            ' still runs first.
            Throw New Exception("基FD02401 " + ex.Message, ex)
        Finally
            If flgOutErr Then wr.Close()
            ' This applies the same rule as 基FD023国: an empty result deletes the file, and
            ' otherwise OUTCNT is added to CHKCNT.
            If Me.OUTCNT = 0 And System.IO.File.Exists(pPATH) Then
                System.IO.File.Delete(pPATH)
            Else
                Me.CHKCNT = Me.CHKCNT + Me.OUTCNT
            End If
            ' Disposing the reader releases it on both the success and the exception paths.
            If RS1 IsNot Nothing Then RS1.Dispose()
        End Try
        基FD02401 = True
    End Function
End Class
