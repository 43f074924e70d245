' Totals prefecture-level statistics and marks insurer processing status for a given year and
' prefecture code, as two private helpers of the 基FMENU2 page. F基安定計2 reads every 基盤安定表 row for
' the year and prefecture, counts answer codes and sums amount columns in memory, then writes the
' totals into the summary row of 基盤安定表計 whose 保険者番号 is 0. 基国FPD2 walks the selection table held by
' FD and, for each selected entry of the same year, upserts a 調状況Ｆ status row for every qualifying
' insurer. Both build SQL text and run it through FD.DBC.ExecuteSql2 for readers and ExecuteSql5
' for updates and inserts.
Option Explicit On

Imports System.Data.Odbc

Partial Public Class 基FMENU2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Aggregates one year and prefecture. NENDO must parse as a date, and TCD goes through Val, so
    ''' a non-numeric code becomes 0 and matches prefecture 0. Any failure is rethrown with the
    ''' function name prefixed and the original exception kept as the inner exception.
    ''' </summary>
    Private Function F基安定計2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean

        Dim psSQL As String = ""
        Dim WW_DR As OdbcDataReader = Nothing

        ' X and Y are declared with bounds 0 to 12, but only X(1) to X(12) are filled, holding
        ' three counters for each of the four X030n columns.
        Dim X(12) As Long
        Dim Y(12) As Long

        ' The six X04 to X09 arrays use only indices 1 to 8, one for each source column of the
        ' same group; index 0 and index 9 stay zero.
        Dim X04(9) As Long
        Dim X05(9) As Long
        Dim X06(9) As Long
        Dim X07(9) As Long
        Dim X08(9) As Long
        Dim X09(9) As Long

        Dim X10 As Long = 0

        Dim SW_数 As Integer

        F基安定計2 = False

        Try

            Dim WW_NENDO As Date = Date.Parse(NENDO)
            Dim WW_NENDOF As String = WW_NENDO.ToString("yyyyMMdd")

            psSQL = ""
            psSQL &= "SELECT *"
            psSQL &= " FROM 基盤安定表"
            psSQL &= " WHERE 年度 = '" & NENDO & "'"
            psSQL &= "   AND 都道府県番号 = " & Val(TCD)
            WW_DR = FD.DBC.ExecuteSql2(psSQL)
            ' With no matching rows, nothing is updated, so existing totals in 基盤安定表計 are left as
            ' they were rather than reset to zero.
            If WW_DR.HasRows Then
                Do Until WW_DR.Read = False

                    ' Column X030n with value v is counted in X((n - 1) * 3 + v). For example,
                    ' X0302 = 2 adds 1 to X(5), and X0304 = 3 adds 1 to X(12). Values other than
                    ' 1, 2 or 3 are not counted anywhere.
                    If WW_DR.Item("X0301") = 1 Then X(1) += 1
                    If WW_DR.Item("X0301") = 2 Then X(2) += 1
                    If WW_DR.Item("X0301") = 3 Then X(3) += 1

                    If WW_DR.Item("X0302") = 1 Then X(4) += 1
                    If WW_DR.Item("X0302") = 2 Then X(5) += 1
                    If WW_DR.Item("X0302") = 3 Then X(6) += 1

                    If WW_DR.Item("X0303") = 1 Then X(7) += 1
                    If WW_DR.Item("X0303") = 2 Then X(8) += 1
                    If WW_DR.Item("X0303") = 3 Then X(9) += 1

                    If WW_DR.Item("X0304") = 1 Then X(10) += 1
                    If WW_DR.Item("X0304") = 2 Then X(11) += 1
                    If WW_DR.Item("X0304") = 3 Then X(12) += 1

                    ' Each group adds six numbered columns plus the _7 and _8 columns into slots 1
                    ' to 8, so slot k of the array always lines up with the k-th column written
                    ' back below.
                    X04(1) += WW_DR.Item("X0401")
                    X04(2) += WW_DR.Item("X0402")
                    X04(3) += WW_DR.Item("X0403")
                    X04(4) += WW_DR.Item("X0404")
                    X04(5) += WW_DR.Item("X0405")
                    X04(6) += WW_DR.Item("X0406")
                    X04(7) += WW_DR.Item("X04_7")
                    X04(8) += WW_DR.Item("X04_8")

                    X05(1) += WW_DR.Item("X0501")
                    X05(2) += WW_DR.Item("X0502")
                    X05(3) += WW_DR.Item("X0503")
                    X05(4) += WW_DR.Item("X0504")
                    X05(5) += WW_DR.Item("X0505")
                    X05(6) += WW_DR.Item("X0506")
                    X05(7) += WW_DR.Item("X05_7")
                    X05(8) += WW_DR.Item("X05_8")

                    X06(1) += WW_DR.Item("X0601")
                    X06(2) += WW_DR.Item("X0602")
                    X06(3) += WW_DR.Item("X0603")
                    X06(4) += WW_DR.Item("X0604")
                    X06(5) += WW_DR.Item("X0605")
                    X06(6) += WW_DR.Item("X0606")
                    X06(7) += WW_DR.Item("X06_7")
                    X06(8) += WW_DR.Item("X06_8")

                    X07(1) += WW_DR.Item("X0701")
                    X07(2) += WW_DR.Item("X0702")
                    X07(3) += WW_DR.Item("X0703")
                    X07(4) += WW_DR.Item("X0704")
                    X07(5) += WW_DR.Item("X0705")
                    X07(6) += WW_DR.Item("X0706")
                    X07(7) += WW_DR.Item("X07_7")
                    X07(8) += WW_DR.Item("X07_8")

                    X08(1) += WW_DR.Item("X0801")
                    X08(2) += WW_DR.Item("X0802")
                    X08(3) += WW_DR.Item("X0803")
                    X08(4) += WW_DR.Item("X0804")
                    X08(5) += WW_DR.Item("X0805")
                    X08(6) += WW_DR.Item("X0806")
                    X08(7) += WW_DR.Item("X08_7")
                    X08(8) += WW_DR.Item("X08_8")

                    X09(1) += WW_DR.Item("X0901")
                    X09(2) += WW_DR.Item("X0902")
                    X09(3) += WW_DR.Item("X0903")
                    X09(4) += WW_DR.Item("X0904")
                    X09(5) += WW_DR.Item("X0905")
                    X09(6) += WW_DR.Item("X0906")
                    X09(7) += WW_DR.Item("X09_7")
                    X09(8) += WW_DR.Item("X09_8")

                    X10 += WW_DR.Item("X10")

                Loop
                ' The reader is closed before the UPDATE runs on the same DBC object; the Finally
                ' block disposes it again on exit.
                WW_DR.Dispose()

                psSQL = ""
                psSQL &= "UPDATE 基盤安定表計 SET "
                ' X01 is cleared to an empty string, and each counter goes back to a 件数01nn column
                ' in the same 1 to 12 order as X.
                psSQL &= " X01 = ''"
                psSQL &= ",件数0101 = " & X(1)
                psSQL &= ",件数0102 = " & X(2)
                psSQL &= ",件数0103 = " & X(3)
                psSQL &= ",件数0104 = " & X(4)
                psSQL &= ",件数0105 = " & X(5)
                psSQL &= ",件数0106 = " & X(6)
                psSQL &= ",件数0107 = " & X(7)
                psSQL &= ",件数0108 = " & X(8)
                psSQL &= ",件数0109 = " & X(9)
                psSQL &= ",件数0110 = " & X(10)
                psSQL &= ",件数0111 = " & X(11)
                psSQL &= ",件数0112 = " & X(12)

                psSQL &= ",X0401 = " & X04(1)
                psSQL &= ",X0402 = " & X04(2)
                psSQL &= ",X0403 = " & X04(3)
                psSQL &= ",X0404 = " & X04(4)
                psSQL &= ",X0405 = " & X04(5)
                psSQL &= ",X0406 = " & X04(6)
                psSQL &= ",X04_7 = " & X04(7)
                psSQL &= ",X04_8 = " & X04(8)

                psSQL &= ",X0501 = " & X05(1)
                psSQL &= ",X0502 = " & X05(2)
                psSQL &= ",X0503 = " & X05(3)
                psSQL &= ",X0504 = " & X05(4)
                psSQL &= ",X0505 = " & X05(5)
                psSQL &= ",X0506 = " & X05(6)
                psSQL &= ",X05_7 = " & X05(7)
                psSQL &= ",X05_8 = " & X05(8)

                psSQL &= ",X0601 = " & X06(1)
                psSQL &= ",X0602 = " & X06(2)
                psSQL &= ",X0603 = " & X06(3)
                psSQL &= ",X0604 = " & X06(4)
                psSQL &= ",X0605 = " & X06(5)
                psSQL &= ",X0606 = " & X06(6)
                psSQL &= ",X06_7 = " & X06(7)
                psSQL &= ",X06_8 = " & X06(8)

                psSQL &= ",X0701 = " & X07(1)
                psSQL &= ",X0702 = " & X07(2)
                psSQL &= ",X0703 = " & X07(3)
                psSQL &= ",X0704 = " & X07(4)
                psSQL &= ",X0705 = " & X07(5)
                psSQL &= ",X0706 = " & X07(6)
                psSQL &= ",X07_7 = " & X07(7)
                psSQL &= ",X07_8 = " & X07(8)

                psSQL &= ",X0801 = " & X08(1)
                psSQL &= ",X0802 = " & X08(2)
                psSQL &= ",X0803 = " & X08(3)
                psSQL &= ",X0804 = " & X08(4)
                psSQL &= ",X0805 = " & X08(5)
                psSQL &= ",X0806 = " & X08(6)
                psSQL &= ",X08_7 = " & X08(7)
                psSQL &= ",X08_8 = " & X08(8)

                psSQL &= ",X0901 = " & X09(1)
                psSQL &= ",X0902 = " & X09(2)
                psSQL &= ",X0903 = " & X09(3)
                psSQL &= ",X0904 = " & X09(4)
                psSQL &= ",X0905 = " & X09(5)
                psSQL &= ",X0906 = " & X09(6)
                psSQL &= ",X09_7 = " & X09(7)
                psSQL &= ",X09_8 = " & X09(8)

                psSQL &= ",X10 = " & X10

                ' Only the existing summary row with 保険者番号 = 0 is targeted. If that row does not
                ' exist, no row is changed and none is inserted here.
                psSQL &= " WHERE 年度         = '" & NENDO & "'"
                psSQL &= "   AND 都道府県番号 =  " & Val(TCD)
                psSQL &= "   AND 保険者番号   = 0"
                SW_数 = FD.DBC.ExecuteSql5(psSQL)
            End If

        Catch ex As Exception
            Throw New Exception("F基安定計2 " & ex.Message, ex)
        Finally
            If WW_DR IsNot Nothing Then WW_DR.Dispose()
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Marks insurers as processed for each selected prefecture of the NENDO year. It updates the
    ''' matching 調状況Ｆ row with DIV 'K', or inserts that row when the update touches no rows.
    ''' </summary>
    Private Function 基国FPD2(ByVal FD As FPDCLASSck, ByVal NENDO As String, ByVal TCD As String) As Boolean


        Dim psSQL As String = ""
        Dim WW_DR As OdbcDataReader = Nothing
        Dim stNOW_YMD As String = ""
        Dim stNOW_HMS As String = ""

        Dim SW_数 As Integer

        基国FPD2 = False

        ' The date and time are taken once, before the loop, so every row written in this call
        ' gets the same check and print timestamps.
        stNOW_YMD = System.DateTime.Now.ToString("yyyy/MM/dd") '現在の日付と時間を取得する。
        stNOW_HMS = System.DateTime.Now.ToString("HH:mm:ss")

        Try
            ' FD.読込選択表 is a two-dimensional array walked along its second dimension. Row 0 holds a
            ' value whose first four characters are a year, row 1 holds a prefecture code, and row
            ' 2 holds "1" when the entry is selected. A row 0 value shorter than four characters
            ' makes Substring throw.
            For INL As Integer = 0 To FD.読込選択表.GetLength(1) - 1

                ' For example, NENDO "2020/04/01" gives "2020", so only entries whose row 0 begins
                ' with 2020 and whose row 2 is "1" are processed.
                If FD.読込選択表(0, INL).Substring(0, 4) = Date.Parse(NENDO).ToString("yyyy") And FD.読込選択表(2, INL) = "1" Then

                    psSQL = ""
                    psSQL &= "SELECT *"
                    psSQL &= " FROM 保険者マスタ As H"
                    ' The prefecture code is parsed as Decimal, so a non-numeric entry throws and
                    ' ends the whole run through the Catch block.
                    psSQL &= " WHERE TCD = " & Decimal.Parse(FD.読込選択表(1, INL))
                    ' Insurer codes 0, 888 and 999 are skipped; 0 is the prefecture summary code
                    ' used by F基安定計2.
                    psSQL &= "   AND HCD<>0"
                    psSQL &= "   AND HCD<>888"
                    psSQL &= "   AND HCD<>999"
                    ' One reader variable is reused for each selected entry, so the previous
                    ' reader is disposed before the next query replaces it.
                    If WW_DR IsNot Nothing Then WW_DR.Dispose()
                    WW_DR = FD.DBC.ExecuteSql2(psSQL)
                    If WW_DR.HasRows Then
                        Do Until WW_DR.Read = False
                            ' FD.ワーク有 is asked about the insurer code padded to three digits, with
                            ' CONTL, HCD and a filter on the year as yyyyMMdd and the prefecture
                            ' padded to two digits. For example, HCD 5, TCD 3 and NENDO 2020/04/01
                            ' give "005" and "NENDO=20200401 AND TCD=03". Only when it returns
                            ' True is the status row written.
                            If FD.ワーク有((Integer.Parse(WW_DR.Item("HCD")).ToString("000")), "CONTL", "HCD",
                                           "NENDO=" & Date.Parse(NENDO).ToString("yyyyMMdd") & " AND TCD=" & Integer.Parse(WW_DR.Item("TCD")).ToString("00")) Then
                                psSQL = ""
                                psSQL &= "UPDATE 調状況Ｆ SET"
                                ' The same set of flag values is used by the UPDATE and the INSERT
                                ' below: selection, screen, check, print, floppy and completion
                                ' set to 1, and pre-processing, update, unchecked and totaling set
                                ' to 0.
                                psSQL &= " 選択Ｆ   = 1"
                                psSQL &= ",前処理Ｆ = 0"
                                psSQL &= ",画面Ｆ   = 1"
                                psSQL &= ",更新Ｆ   = 0"
                                psSQL &= ",ﾁｪｯｸＦ   = 1"
                                psSQL &= ",ﾁｪｯｸ未Ｆ = 0"
                                psSQL &= ",印刷Ｆ   = 1"
                                psSQL &= ",集計Ｆ   = 0"
                                psSQL &= ",ﾌﾛｯﾋﾟｨＦ = 1"
                                psSQL &= ",完了Ｆ   = 1"
                                psSQL &= ",ﾁｪｯｸ日付 = '" & stNOW_YMD & "'" '日付
                                psSQL &= ",ﾁｪｯｸ時間 = '" & stNOW_HMS & "'" '時間
                                psSQL &= ",印刷日付 = '" & stNOW_YMD & "'" '日付
                                psSQL &= ",印刷時間 = '" & stNOW_HMS & "'" '時間
                                psSQL &= " WHERE nendo = '" & NENDO & "'"
                                psSQL &= "   AND tcd   = " & WW_DR.Item("TCD")
                                psSQL &= "   AND hcd   = " & WW_DR.Item("HCD")
                                psSQL &= "   AND DIV   = 'K'"
                                SW_数 = FD.DBC.ExecuteSql5(psSQL)
                                ' ExecuteSql5 returns the affected-row count, so zero or less
                                ' means no status row existed yet for this year, prefecture,
                                ' insurer and DIV 'K', and one is inserted with the same values.
                                If SW_数 <= 0 Then
                                    psSQL = ""
                                    psSQL &= "INSERT INTO 調状況Ｆ("
                                    psSQL &= "nendo"
                                    psSQL &= ",tcd"
                                    psSQL &= ",hcd"
                                    psSQL &= ",div"
                                    psSQL &= ",選択Ｆ"
                                    psSQL &= ",前処理Ｆ"
                                    psSQL &= ",画面Ｆ"
                                    psSQL &= ",更新Ｆ"
                                    psSQL &= ",ﾁｪｯｸＦ"
                                    psSQL &= ",ﾁｪｯｸ未Ｆ"
                                    psSQL &= ",印刷Ｆ"
                                    psSQL &= ",集計Ｆ"
                                    psSQL &= ",ﾌﾛｯﾋﾟｨＦ"
                                    psSQL &= ",完了Ｆ"
                                    psSQL &= ",ﾁｪｯｸ日付"
                                    psSQL &= ",ﾁｪｯｸ時間"
                                    psSQL &= ",印刷日付"
                                    psSQL &= ",印刷時間"
                                    psSQL &= ") Values ("
                                    psSQL &= "'" & NENDO & "'"
                                    psSQL &= "," & WW_DR.Item("TCD")
                                    psSQL &= "," & WW_DR.Item("HCD")
                                    psSQL &= ",'K'"
                                    psSQL &= ",1"
                                    psSQL &= ",0"
                                    psSQL &= ",1"
                                    psSQL &= ",0"
                                    psSQL &= ",1"
                                    psSQL &= ",0"
                                    psSQL &= ",1"
                                    psSQL &= ",0"
                                    psSQL &= ",1"
                                    psSQL &= ",1"
                                    psSQL &= ",'" & stNOW_YMD & "'" '日付
                                    psSQL &= ",'" & stNOW_HMS & "'" '時間
                                    psSQL &= ",'" & stNOW_YMD & "'" '日付
                                    psSQL &= ",'" & stNOW_HMS & "'" '時間
                                    psSQL &= ")"
                                    SW_数 = FD.DBC.ExecuteSql5(psSQL)
                                End If
                            End If
                        Loop
                    End If


                End If
            Next
        Catch ex As Exception
            ' The message is prefixed with the function name so the caller can tell which helper
            ' failed.
            Throw New Exception("基国FPD2 " & ex.Message, New Exception())

        Finally
            If WW_DR IsNot Nothing Then WW_DR.Dispose()

        End Try

        Return False
    End Function

End Class
