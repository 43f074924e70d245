' Recomputes figures in 基盤安定表 for the year gﾈﾝﾄﾞ and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ from values that
' Refer2 looks up in 様式22H, 様式23H0 and 様式24H. 基安更2 and 基安更3 follow the same path: select rows
' whose 基様式選択表 flag is 0, read a selector (H041) per row, route each looked-up value into one of
' two column groups by that selector, then write one UPDATE per row. 基安更2 writes the columns
' ending in 2 and 5, and 基安更3 those ending in 3 and 6. Each rewrites X10 from its own new sum and
' the other's stored one, so X10 holds both fresh sums only after both have run on the row.
Imports System.Data.Odbc
Imports System.Web

Partial Public Class ClsSumm
    '共通クラスインスタンス

    Public Function 基安更2() As Boolean
        Dim Reader As OdbcDataReader = Nothing
        Dim proc As Boolean = False
        Dim sql As String = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"                                            'PKSEQ
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.X0202 as tb1_X0202"
        sql += ",tb1.X0302 as tb1_X0302"
        sql += ",tb1.X0402 as tb1_X0402"
        sql += ",tb1.X0405 as tb1_X0405"
        sql += ",tb1.X0502 as tb1_X0502"
        sql += ",tb1.X0505 as tb1_X0505"
        sql += ",tb1.X0602 as tb1_X0602"
        sql += ",tb1.X0605 as tb1_X0605"
        sql += ",tb1.X0702 as tb1_X0702"
        sql += ",tb1.X0705 as tb1_X0705"
        sql += ",tb1.X0802 as tb1_X0802"
        sql += ",tb1.X0805 as tb1_X0805"
        sql += ",tb1.X0902 as tb1_X0902"
        sql += ",tb1.X0905 as tb1_X0905"
        sql += ",tb1.X10 as tb1_X10"
        sql += ",tb1.X0904 as tb1_X0904"
        sql += ",tb1.X0906 as tb1_X0906"
        sql += ",tb1.X09_8 as tb1_X09_8"
        sql += " from 基盤安定表 as tb1"
        ' The correlated subquery reads Y022F for the same year, prefecture and insurer. A row
        ' with no match in 基様式選択表 gives NULL, which never equals 0, so that row is skipped.
        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and   (select Y022F from 基様式選択表 where  NENDO = tb1.年度  and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 0 "
        Try
            Dim usql As String
            'SQL文の実行
            Reader = db.ExecuteSql2(sql)
            ' With no rows, nothing is updated and the method still returns True.
            If Reader.HasRows Then
                While Reader.Read

                    Dim nendo As Date = CType(Reader("tb1_年度"), Date)
                    Dim tcd As Decimal = CType(Reader("tb1_都道府県番号"), Decimal)
                    Dim hcd As Decimal = CType(Reader("tb1_保険者番号"), Decimal)
                    ' H041 from 様式22H is the selector that decides which column group each value
                    ' goes to. It is also written to X0302.
                    Dim to0802 As Decimal = Refer2("様式22H", "H041", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    Dim 基様式選択 As Decimal = to0802
                    ' IIf evaluates both branches, so every Refer2 lookup runs whatever the
                    ' selector is. Only the chosen result is kept.
                    Dim to0206 As Decimal = IIf(基様式選択 = 1, Refer2("様式22H", "H093", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0605 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H086", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    ' Example: if H093 is 50 and the selector is 1, X0402 gets 50 and X0502 gets
                    ' 0. For any other selector value, X0402 gets 0 and X0502 gets 50. H086 and
                    ' both H096 lookups are split in the same way.
                    Dim to0502 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式22H", "H093", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0505 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式24H", "H086", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0602 As Decimal = IIf(基様式選択 = 1, Refer2("様式22H", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0606 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0702 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式22H", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0706 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式24H", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    ' H099 and H196 have no alternative column, so for any selector other than 1
                    ' they contribute 0.
                    Dim to0802i As Decimal = IIf(基様式選択 = 1, Refer2("様式22H", "H099", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0805 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H196", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    ' This sum is written to X0905 and also feeds X10 below.
                    Dim to0905 As Decimal = to0605 + to0505 + to0606 + to0706 + to0805
                    '更新SQL文の作成
                    usql = "UPDATE 基盤安定表 SET "
                    ' X0202 takes H022 directly, without regard to the selector.
                    usql += " X0202 =  " & Refer2("様式22H", "H022", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    usql += ",X0302 =  " & to0802
                    usql += ",X0402 =  " & to0206
                    usql += ",X0405 =  " & to0605
                    usql += ",X0502 =  " & to0502
                    usql += ",X0505 =  " & to0505
                    usql += ",X0602 =  " & to0602
                    usql += ",X0605 =  " & to0606
                    usql += ",X0702 =  " & to0702
                    usql += ",X0705 =  " & to0706
                    usql += ",X0802 =  " & to0802i
                    usql += ",X0805 =  " & to0805
                    ' In VB, + binds tighter than &, so the five values are summed before being
                    ' appended. Example: 50 + 0 + 30 + 0 + 20 appends 100.
                    usql += ",X0902 =  " & to0206 + to0502 + to0602 + to0702 + to0802i
                    usql += ",X0905 =  " & to0905
                    ' X0904, X0906 and X09_8 are the stored values read by the select; only to0905
                    ' is new. Example: 40 + 60 + 25 + 0 = 125, halved to 62.5 before cm.Round;
                    ' {0:0} then writes it without decimals.
                    usql += ",X10 =  " & String.Format("{0:0}", cm.Round((Reader("tb1_X0904") + to0905 + Reader("tb1_X0906") + Reader("tb1_X09_8")) * 1 / 2, 0, 1))
                    ' PKSEQ limits each UPDATE to the row just read.
                    usql += " where PKSEQ = " & Reader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(usql)
                End While
            End If
            ' This is reached only after every selected row has been updated. Any failure reaches
            ' the caller as the rethrown exception, not as a False result.
            proc = True
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception.
            Throw New Exception("基安更2 " & ex.Message, ex)
        Finally
            ' The reader is disposed on both success and failure.
            If Reader IsNot Nothing Then Reader.Dispose()
        End Try
        Return proc
    End Function

    Public Function 基安更3() As Boolean
        Dim Reader As OdbcDataReader = Nothing
        Dim proc As Boolean = False
        Dim sql As String = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"                                            'PKSEQ
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.X0203 as tb1_X0203"
        sql += ",tb1.X0303 as tb1_X0303"
        sql += ",tb1.X0403 as tb1_X0403"
        sql += ",tb1.X0406 as tb1_X0406"
        sql += ",tb1.X0503 as tb1_X0503"
        sql += ",tb1.X0506 as tb1_X0506"
        sql += ",tb1.X0603 as tb1_X0603"
        sql += ",tb1.X0606 as tb1_X0606"
        sql += ",tb1.X0703 as tb1_X0703"
        sql += ",tb1.X0706 as tb1_X0706"
        sql += ",tb1.X0803 as tb1_X0803"
        sql += ",tb1.X0806 as tb1_X0806"
        sql += ",tb1.X0903 as tb1_X0903"
        sql += ",tb1.X0906 as tb1_X0906"
        sql += ",tb1.X10 as tb1_X10"
        sql += ",tb1.X0904 as tb1_X0904"
        sql += ",tb1.X0905 as tb1_X0905"
        sql += ",tb1.X09_8 as tb1_X09_8"
        sql += " from 基盤安定表 as tb1"
        ' This is the same filter as in 基安更2, but it uses the Y023F flag, so a row can pass one
        ' method's filter and not the other's.
        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and   (select Y023F from 基様式選択表 where  NENDO = tb1.年度  and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 0 "
        Try
            Dim usql As String
            'SQL文の実行
            Reader = db.ExecuteSql2(sql)
            If Reader.HasRows Then
                While Reader.Read

                    Dim nendo As Date = CType(Reader("tb1_年度"), Date)
                    Dim tcd As Decimal = CType(Reader("tb1_都道府県番号"), Decimal)
                    Dim hcd As Decimal = CType(Reader("tb1_保険者番号"), Decimal)
                    ' Here the selector comes from 様式23H0. The 様式24H lookups use H046, H056 and
                    ' H216 in place of 基安更2's H086, H096 and H196.
                    Dim to0803 As Decimal = Refer2("様式23H0", "H041", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    Dim 基様式選択 As Decimal = to0803
                    Dim to0206 As Decimal = IIf(基様式選択 = 1, Refer2("様式23H0", "H093", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0605 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H046", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0502 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式23H0", "H093", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0505 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式24H", "H046", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0602 As Decimal = IIf(基様式選択 = 1, Refer2("様式23H0", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0606 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H056", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0702 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式23H0", "H096", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0706 As Decimal = IIf(基様式選択 = 1, 0, Refer2("様式24H", "H056", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""))
                    Dim to0802 As Decimal = IIf(基様式選択 = 1, Refer2("様式23H0", "H099", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    Dim to0806 As Decimal = IIf(基様式選択 = 1, Refer2("様式24H", "H216", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, ""), 0)
                    ' This sum is written to X0906 and is the new part of X10.
                    Dim to0905 As Decimal = to0605 + to0505 + to0606 + to0706 + to0806
                    '更新SQL文の作成
                    usql = "UPDATE 基盤安定表 SET "
                    usql += " X0203 =  " & Refer2("様式23H0", "H022", "年度 = '" & nendo & "' And 都道府県番号 = " & tcd & " And 保険者番号 = " & hcd, "")
                    usql += ",X0303 =  " & to0803
                    usql += ",X0403 =  " & to0206
                    usql += ",X0406 =  " & to0605
                    usql += ",X0503 =  " & to0502
                    usql += ",X0506 =  " & to0505
                    usql += ",X0603 =  " & to0602
                    usql += ",X0606 =  " & to0606
                    usql += ",X0703 =  " & to0702
                    usql += ",X0706 =  " & to0706
                    usql += ",X0803 =  " & to0802
                    usql += ",X0806 =  " & to0806
                    ' As in 基安更2, the sum is computed before concatenation. The selector sends
                    ' each 様式23H0 value to either the 4/6/8 columns or the 5/7 columns.
                    usql += ",X0903 =  " & to0206 + to0502 + to0602 + to0702 + to0802
                    usql += ",X0906 =  " & to0905
                    ' X0905 is read as stored, as last written by 基安更2, while X0906 is the new
                    ' to0905. As in 基安更2, X09_8 is part of this sum. Example: 100 + 200 + 300 + 0
                    ' = 600, halved to 300.
                    usql += ",X10 =  " & String.Format("{0:0}", cm.Round((Reader("tb1_X0904") + Reader("tb1_X0905") + to0905 + Reader("tb1_X09_8")) * 1 / 2, 0, 1))
                    usql += " where PKSEQ = " & Reader("tb1_PKSEQ") & ";"
                    db.ExecuteSql(usql)
                End While
            End If
            ' This is reached only when the select and every per-row UPDATE have completed without
            ' an exception.
            proc = True
        Catch ex As Exception
            Throw New Exception("基安更3 " & ex.Message, ex)
        Finally
            ' The reader is released here even when an UPDATE throws partway through the rows.
            ' Rows already updated stay updated.
            If Reader IsNot Nothing Then Reader.Dispose()
        End Try
        Return proc
    End Function
End Class
