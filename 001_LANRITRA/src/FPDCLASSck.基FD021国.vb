' Writes one comma-separated text line in code page 932 for each 様式2H row of a given year and
' prefecture, keeping only insurers that 県集計保険者 lists with DIV 'K' and 集計SEL01 = 1. The method
' builds the query as a string and reads the rows through DBC.ExecuteSql2. It formats each row's
' year, prefecture and insurer number into fixed widths and passes the remaining fields through
' Val. The insurer number written may be replaced by the value Refer returns from 保険者マスタ. OUTCNT
' and CHKCNT are declared outside this method: OUTCNT is reset and counted on each call, while
' CHKCNT grows across completed calls.
Imports System
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CHKIB.Export_PDF1
Imports System.Data.OleDb
Imports System.Math
Imports System.Web

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' pPATH is the output file, pﾈﾝﾄﾞ the year and pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ the prefecture number. The
    ''' function either returns True or throws, so the False assigned below is read only by the
    ''' Finally block when it decides whether to delete the file.
    ''' </summary>
    Public Function 基FD021国(ByVal pPATH As String,
                             ByVal pﾈﾝﾄﾞ As String,
                             ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean

        ' readcmd1 starts as Nothing so that Finally can tell whether the query ran before it
        ' disposes the reader.
        Dim readcmd1 As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim strOUT As String = ""
        ' sw is True from the moment the writer is opened until the normal close, so Finally
        ' closes sw1 itself only after an exception.
        Dim sw As Boolean = False

        ' Every column gets a tb1_ alias, and the loop reads values back by those alias names. A
        ' column added here must also be added to the output sequence below, and its position
        ' there, not here, decides its place in the line.
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H011 As tb1_H011"
        strSQL &= ",tb1.H012 As tb1_H012"
        strSQL &= ",tb1.H013 As tb1_H013"
        strSQL &= ",tb1.H014 As tb1_H014"
        strSQL &= ",tb1.H015 As tb1_H015"
        strSQL &= ",tb1.H016 As tb1_H016"
        strSQL &= ",tb1.H017 As tb1_H017"
        strSQL &= ",tb1.H018 As tb1_H018"
        strSQL &= ",tb1.H019 As tb1_H019"
        strSQL &= ",tb1.H020 As tb1_H020"
        strSQL &= ",tb1.H022 As tb1_H022"
        strSQL &= ",tb1.H013A As tb1_H013A"
        strSQL &= ",tb1.H014A As tb1_H014A"
        strSQL &= ",tb1.H015A As tb1_H015A"
        strSQL &= ",tb1.H016A As tb1_H016A"
        strSQL &= ",tb1.H013B As tb1_H013B"
        strSQL &= ",tb1.H014B As tb1_H014B"
        strSQL &= ",tb1.H015B As tb1_H015B"
        strSQL &= ",tb1.H016B As tb1_H016B"
        strSQL &= ",tb1.H041 As tb1_H041"
        strSQL &= ",tb1.H023 As tb1_H023"
        strSQL &= ",tb1.H024 As tb1_H024"
        strSQL &= ",tb1.H025 As tb1_H025"
        strSQL &= ",tb1.H026 As tb1_H026"
        strSQL &= ",tb1.H027 As tb1_H027"
        strSQL &= ",tb1.H028 As tb1_H028"
        strSQL &= ",tb1.H029 As tb1_H029"
        strSQL &= ",tb1.H030 As tb1_H030"
        strSQL &= ",tb1.H023A As tb1_H023A"
        strSQL &= ",tb1.H024A As tb1_H024A"
        strSQL &= ",tb1.H025A As tb1_H025A"
        strSQL &= ",tb1.H026A As tb1_H026A"
        strSQL &= ",tb1.H023B As tb1_H023B"
        strSQL &= ",tb1.H024B As tb1_H024B"
        strSQL &= ",tb1.H025B As tb1_H025B"
        strSQL &= ",tb1.H026B As tb1_H026B"
        strSQL &= ",tb1.H056 As tb1_H056"
        strSQL &= ",tb1.H057 As tb1_H057"
        strSQL &= ",tb1.H058 As tb1_H058"
        strSQL &= ",tb1.H059 As tb1_H059"
        strSQL &= ",tb1.H060 As tb1_H060"
        strSQL &= ",tb1.H071 As tb1_H071"
        strSQL &= ",tb1.H078 As tb1_H078"
        strSQL &= ",tb1.H079 As tb1_H079"
        strSQL &= ",tb1.H080 As tb1_H080"
        strSQL &= ",tb1.H081 As tb1_H081"
        strSQL &= ",tb1.H088 As tb1_H088"
        strSQL &= ",tb1.H089 As tb1_H089"
        strSQL &= ",tb1.H090 As tb1_H090"
        strSQL &= ",tb1.H081A As tb1_H081A"
        strSQL &= ",tb1.H088A As tb1_H088A"
        strSQL &= ",tb1.H089A As tb1_H089A"
        strSQL &= ",tb1.H090A As tb1_H090A"
        strSQL &= ",tb1.H081B As tb1_H081B"
        strSQL &= ",tb1.H088B As tb1_H088B"
        strSQL &= ",tb1.H089B As tb1_H089B"
        strSQL &= ",tb1.H090B As tb1_H090B"
        strSQL &= ",tb1.H091 As tb1_H091"
        strSQL &= ",tb1.H092 As tb1_H092"
        strSQL &= ",tb1.H092A As tb1_H092A"
        strSQL &= ",tb1.H092B As tb1_H092B"
        strSQL &= ",tb1.H094 As tb1_H094"
        strSQL &= ",tb1.H095 As tb1_H095"
        strSQL &= ",tb1.H095A As tb1_H095A"
        strSQL &= ",tb1.H095B As tb1_H095B"
        strSQL &= ",tb1.H097 As tb1_H097"
        strSQL &= ",tb1.H098 As tb1_H098"
        strSQL &= ",tb1.H098A As tb1_H098A"
        strSQL &= ",tb1.H098B As tb1_H098B"
        strSQL &= ",tb1.H100 As tb1_H100"
        strSQL &= ",tb1.H093 As tb1_H093"
        strSQL &= ",tb1.H096 As tb1_H096"
        strSQL &= ",tb1.H099 As tb1_H099"
        strSQL &= ",tb1.A111 As tb1_A111"
        strSQL &= ",tb1.A112 As tb1_A112"
        strSQL &= ",tb1.A112A As tb1_A112A"
        strSQL &= ",tb1.A112B As tb1_A112B"
        strSQL &= ",tb1.A114 As tb1_A114"
        strSQL &= ",tb1.A115 As tb1_A115"
        strSQL &= ",tb1.A115A As tb1_A115A"
        strSQL &= ",tb1.A115B As tb1_A115B"
        strSQL &= ",tb1.A117 As tb1_A117"
        strSQL &= ",tb1.A118 As tb1_A118"
        strSQL &= ",tb1.A118A As tb1_A118A"
        strSQL &= ",tb1.A118B As tb1_A118B"
        strSQL &= ",tb1.A120 As tb1_A120"
        strSQL &= ",tb1.A113 As tb1_A113"
        strSQL &= ",tb1.A116 As tb1_A116"
        strSQL &= ",tb1.A119 As tb1_A119"
        strSQL &= ",tb1.入力フラグ As tb1_入力フラグ"
        strSQL &= ",tb1.入力フラグ２ As tb1_入力フラグ２"
        strSQL &= ",tb1.入力フラグ３ As tb1_入力フラグ３"
        strSQL &= " from 様式2H As tb1 "

        ' Being an inner join, a 様式2H row appears once for each 県集計保険者 row with the same year and
        ' insurer number, and rows with no match are dropped.
        strSQL &= " inner join 県集計保険者 As tb2 On tb1.年度 = tb2.NENDO And tb1.保険者番号 = tb2.HCD"
        ' The year is embedded as a quoted literal with single quotes doubled. The prefecture goes
        ' through Val, so it is always numeric: "13" becomes 13 and "x" becomes 0. Rows with
        ' insurer number 0 are excluded.
        strSQL &= "  where " & " " &
            " tb2.DIV='" & "K" & "'  " &
            " and " & " " &
            " tb2.集計SEL01=1 " & " " &
            " and " & " " &
            " tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & " " &
            " and " & " " &
            " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " & " " &
            " and " & " " &
            " tb1.保険者番号<>0 "

        ' Sorting by year, prefecture and insurer number fixes the line order of the file.
        strSQL &= " ORDER BY "
        strSQL &= "tb1.年度 ASC , "
        strSQL &= "tb1.都道府県番号 ASC , "
        strSQL &= "tb1.保険者番号 ASC "

        基FD021国 = False
        Dim enc As Encoding = Encoding.GetEncoding(932)
        ' False overwrites any existing file at pPATH. The writer is opened before the Try, so an
        ' error opening the file reaches the caller without the method-name prefix and without the
        ' Finally cleanup.
        Dim sw1 As StreamWriter = New StreamWriter(pPATH, False, enc)
        sw = True

        Try

            ' OUTCNT is reset here because Finally uses it both to decide on deletion and to add
            ' to CHKCNT.
            OUTCNT = 0

            readcmd1 = DBC.ExecuteSql2(strSQL)

            ' With no rows the loop is skipped and OUTCNT stays 0, so the empty file is closed and
            ' then deleted in Finally.
            If readcmd1.HasRows = True Then
                While readcmd1.Read = True

                    Dim dt As Date
                    ' This relies on implicit String to Date conversion. The year argument must
                    ' therefore be text that the SQL 年度 column compares equal to and that also
                    ' parses as a date. If it does not parse, the conversion throws on the first
                    ' row and the export fails. Only dt's two-digit year is used below.
                    dt = pﾈﾝﾄﾞ
                    ' Refer is called with the table, the column and a condition built from this
                    ' row's insurer number. A result of "0" is treated the same as an empty one.
                    Dim 保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & readcmd1("tb1_保険者番号"))
                    If 保険者番号 = "0" Then
                        保険者番号 = ""
                    End If
                    Dim 旧保険者番号 As String
                    旧保険者番号 = If(保険者番号 <> "", 保険者番号, readcmd1("tb1_保険者番号"))
                    strOUT = ""
                    ' "yy" gives the year's last two digits as text, Val turns them into a number
                    ' and "00" pads them back. The same padding turns prefecture 7 into "07" and
                    ' insurer number 5 into "005". An insurer number longer than three digits is
                    ' written in full.
                    strOUT &= Val(dt.ToString("yy")).ToString("00") '年度
                    strOUT &= "," & Val(readcmd1("tb1_都道府県番号")).ToString("00") '都道府県番号
                    strOUT &= "," & Val(旧保険者番号).ToString("000") '保険者番号
                    ' The remaining fields are written as Val of each column with no padding: "12"
                    ' becomes 12, "3.50" becomes 3.5, and text not starting with a number becomes
                    ' 0. The order differs from the SELECT: tb1_H041 is selected right after
                    ' tb1_H016B but written after tb1_H030.
                    strOUT &= "," & Val(readcmd1("tb1_H011"))
                    strOUT &= "," & Val(readcmd1("tb1_H012"))
                    strOUT &= "," & Val(readcmd1("tb1_H013"))
                    strOUT &= "," & Val(readcmd1("tb1_H014"))
                    strOUT &= "," & Val(readcmd1("tb1_H015"))
                    strOUT &= "," & Val(readcmd1("tb1_H016"))
                    strOUT &= "," & Val(readcmd1("tb1_H017"))
                    strOUT &= "," & Val(readcmd1("tb1_H018"))
                    strOUT &= "," & Val(readcmd1("tb1_H019"))
                    strOUT &= "," & Val(readcmd1("tb1_H020"))
                    strOUT &= "," & Val(readcmd1("tb1_H022"))
                    strOUT &= "," & Val(readcmd1("tb1_H013A"))
                    strOUT &= "," & Val(readcmd1("tb1_H014A"))
                    strOUT &= "," & Val(readcmd1("tb1_H015A"))
                    strOUT &= "," & Val(readcmd1("tb1_H016A"))
                    strOUT &= "," & Val(readcmd1("tb1_H013B"))
                    strOUT &= "," & Val(readcmd1("tb1_H014B"))
                    strOUT &= "," & Val(readcmd1("tb1_H015B"))
                    strOUT &= "," & Val(readcmd1("tb1_H016B"))
                    strOUT &= "," & Val(readcmd1("tb1_H023"))
                    strOUT &= "," & Val(readcmd1("tb1_H024"))
                    strOUT &= "," & Val(readcmd1("tb1_H025"))
                    strOUT &= "," & Val(readcmd1("tb1_H026"))
                    strOUT &= "," & Val(readcmd1("tb1_H027"))
                    strOUT &= "," & Val(readcmd1("tb1_H028"))
                    strOUT &= "," & Val(readcmd1("tb1_H029"))
                    strOUT &= "," & Val(readcmd1("tb1_H030"))
                    strOUT &= "," & Val(readcmd1("tb1_H041"))
                    strOUT &= "," & Val(readcmd1("tb1_H023A"))
                    strOUT &= "," & Val(readcmd1("tb1_H024A"))
                    strOUT &= "," & Val(readcmd1("tb1_H025A"))
                    strOUT &= "," & Val(readcmd1("tb1_H026A"))
                    strOUT &= "," & Val(readcmd1("tb1_H023B"))
                    strOUT &= "," & Val(readcmd1("tb1_H024B"))
                    strOUT &= "," & Val(readcmd1("tb1_H025B"))
                    strOUT &= "," & Val(readcmd1("tb1_H026B"))
                    strOUT &= "," & Val(readcmd1("tb1_H056"))
                    strOUT &= "," & Val(readcmd1("tb1_H057"))
                    strOUT &= "," & Val(readcmd1("tb1_H058"))
                    strOUT &= "," & Val(readcmd1("tb1_H059"))
                    strOUT &= "," & Val(readcmd1("tb1_H060"))
                    strOUT &= "," & Val(readcmd1("tb1_H071"))
                    strOUT &= "," & Val(readcmd1("tb1_H078"))
                    strOUT &= "," & Val(readcmd1("tb1_H079"))
                    strOUT &= "," & Val(readcmd1("tb1_H080"))
                    strOUT &= "," & Val(readcmd1("tb1_H081"))
                    strOUT &= "," & Val(readcmd1("tb1_H088"))
                    strOUT &= "," & Val(readcmd1("tb1_H089"))
                    strOUT &= "," & Val(readcmd1("tb1_H090"))
                    strOUT &= "," & Val(readcmd1("tb1_H081A"))
                    strOUT &= "," & Val(readcmd1("tb1_H088A"))
                    strOUT &= "," & Val(readcmd1("tb1_H089A"))
                    strOUT &= "," & Val(readcmd1("tb1_H090A"))
                    strOUT &= "," & Val(readcmd1("tb1_H081B"))
                    strOUT &= "," & Val(readcmd1("tb1_H088B"))
                    strOUT &= "," & Val(readcmd1("tb1_H089B"))
                    strOUT &= "," & Val(readcmd1("tb1_H090B"))
                    strOUT &= "," & Val(readcmd1("tb1_H091"))
                    strOUT &= "," & Val(readcmd1("tb1_H092"))
                    strOUT &= "," & Val(readcmd1("tb1_H092A"))
                    strOUT &= "," & Val(readcmd1("tb1_H092B"))
                    strOUT &= "," & Val(readcmd1("tb1_H094"))
                    strOUT &= "," & Val(readcmd1("tb1_H095"))
                    strOUT &= "," & Val(readcmd1("tb1_H095A"))
                    strOUT &= "," & Val(readcmd1("tb1_H095B"))
                    strOUT &= "," & Val(readcmd1("tb1_H097"))
                    strOUT &= "," & Val(readcmd1("tb1_H098"))
                    strOUT &= "," & Val(readcmd1("tb1_H098A"))
                    strOUT &= "," & Val(readcmd1("tb1_H098B"))
                    strOUT &= "," & Val(readcmd1("tb1_H100"))
                    strOUT &= "," & Val(readcmd1("tb1_H093"))
                    strOUT &= "," & Val(readcmd1("tb1_H096"))
                    strOUT &= "," & Val(readcmd1("tb1_H099"))
                    strOUT &= "," & Val(readcmd1("tb1_A111"))
                    strOUT &= "," & Val(readcmd1("tb1_A112"))
                    strOUT &= "," & Val(readcmd1("tb1_A112A"))
                    strOUT &= "," & Val(readcmd1("tb1_A112B"))
                    strOUT &= "," & Val(readcmd1("tb1_A114"))
                    strOUT &= "," & Val(readcmd1("tb1_A115"))
                    strOUT &= "," & Val(readcmd1("tb1_A115A"))
                    strOUT &= "," & Val(readcmd1("tb1_A115B"))
                    strOUT &= "," & Val(readcmd1("tb1_A117"))
                    strOUT &= "," & Val(readcmd1("tb1_A118"))
                    strOUT &= "," & Val(readcmd1("tb1_A118A"))
                    strOUT &= "," & Val(readcmd1("tb1_A118B"))
                    strOUT &= "," & Val(readcmd1("tb1_A120"))
                    strOUT &= "," & Val(readcmd1("tb1_A113"))
                    strOUT &= "," & Val(readcmd1("tb1_A116"))
                    strOUT &= "," & Val(readcmd1("tb1_A119"))
                    strOUT &= "," & Val(readcmd1("tb1_入力フラグ"))
                    strOUT &= "," & Val(readcmd1("tb1_入力フラグ２"))
                    strOUT &= "," & Val(readcmd1("tb1_入力フラグ３"))

                    ' Each line is written after passing through CNM_CUT.
                    sw1.WriteLine(CNM_CUT(strOUT))

                    ' OUTCNT counts the lines written, one for each row read.
                    OUTCNT = OUTCNT + 1

                End While
            End If

            ' Closing inside the Try flushes the buffered text before success is recorded.
            ' Clearing sw keeps Finally from closing the writer a second time.
            sw1.Close()
            sw = False
            基FD021国 = True

        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner one. Finally runs before the exception leaves, with the return value still
            ' False, so the file is deleted.
            Throw New Exception("基FD021国 " & ex.Message, ex)
        Finally
            ' sw is still True here only when an exception left the writer open. It must be closed
            ' before the file deletion below can succeed.
            If sw = True Then
                sw1.Close()
            End If

            ' The writer is already closed here, so the file can be deleted. An export with no
            ' rows, or one that fails, leaves no file behind and does not change CHKCNT. A
            ' completed export adds its rows to the running total.
            If (OUTCNT = 0 Or 基FD021国 = False) And File.Exists(pPATH) Then
                File.Delete(pPATH)
            ElseIf 基FD021国 = True Then
                CHKCNT = CHKCNT + OUTCNT
            End If

            ' The reader is disposed last, after the file has been dealt with. It is Nothing only
            ' when the failure happened before ExecuteSql2 returned.
            If readcmd1 IsNot Nothing Then
                readcmd1.Dispose()
            End If

        End Try

    End Function

End Class
