Imports System.Web
Partial Public Class ClsSumm

    ''' <summary>
    ''' Declared as Object, so ExecuteSql2 and ExecuteSql are bound at run time, and a missing or
    ''' misnamed member fails only when it is called.
    ''' </summary>
    Private db As Object
    '基安集3
    Public Function 基安集3() As Boolean
        ' The counters and sums start at zero and are never reset between rows. Each one
        ' accumulates across the whole result set, not per summary row.
        Dim 件数0101 As Decimal
        ' 件数0101 through 件数0112 are twelve counters, three for each code column of the detail row.
        ' X0301 drives 0101 to 0103, X0302 drives 0104 to 0106, X0303 drives 0107 to 0109, and
        ' X0304 drives 0110 to 0112. In each group the three counters take rows whose code is 1, 2
        ' and 3, in that order.
        Dim 件数0102 As Decimal
        Dim 件数0103 As Decimal
        Dim 件数0104 As Decimal
        Dim 件数0105 As Decimal
        Dim 件数0106 As Decimal
        Dim 件数0107 As Decimal
        Dim 件数0108 As Decimal
        Dim 件数0109 As Decimal
        Dim 件数0110 As Decimal
        Dim 件数0111 As Decimal
        Dim 件数0112 As Decimal
        ' From here down to X10 there are 49 amount totals: eight for each of the groups X04 to
        ' X09, plus X10. Each is summed in the loop from the detail column of the same name.
        Dim X0401 As Decimal
        Dim X0402 As Decimal
        Dim X0403 As Decimal
        Dim X0404 As Decimal
        Dim X0405 As Decimal
        Dim X0406 As Decimal
        Dim X04_7 As Decimal
        Dim X04_8 As Decimal
        Dim X0501 As Decimal
        Dim X0502 As Decimal
        Dim X0503 As Decimal
        Dim X0504 As Decimal
        Dim X0505 As Decimal
        Dim X0506 As Decimal
        Dim X05_7 As Decimal
        Dim X05_8 As Decimal
        Dim X0601 As Decimal
        Dim X0602 As Decimal
        Dim X0603 As Decimal
        Dim X0604 As Decimal
        Dim X0605 As Decimal
        Dim X0606 As Decimal
        Dim X06_7 As Decimal
        Dim X06_8 As Decimal
        Dim X0701 As Decimal
        Dim X0702 As Decimal
        Dim X0703 As Decimal
        Dim X0704 As Decimal
        Dim X0705 As Decimal
        Dim X0706 As Decimal
        Dim X07_7 As Decimal
        Dim X07_8 As Decimal
        Dim X0801 As Decimal
        Dim X0802 As Decimal
        Dim X0803 As Decimal
        Dim X0804 As Decimal
        Dim X0805 As Decimal
        Dim X0806 As Decimal
        Dim X08_7 As Decimal
        Dim X08_8 As Decimal
        Dim X0901 As Decimal
        Dim X0902 As Decimal
        Dim X0903 As Decimal
        Dim X0904 As Decimal
        Dim X0905 As Decimal
        Dim X0906 As Decimal
        Dim X09_7 As Decimal
        Dim X09_8 As Decimal
        Dim X10 As Decimal
        ' The reader is declared outside the Try so the Finally block can see it. It holds the
        ' joined rows while the loop reads them one at a time.
        Dim rs As Odbc.OdbcDataReader = Nothing
        基安集3 = False
        ' Every selected column is aliased with its table prefix, tb1_ or tb2_, because both
        ' tables have columns with the same names. The loop looks columns up by these aliases, so
        ' renaming an alias here means renaming its lookup further down as well.
        Dim strSQL As String = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.件数0101 as tb1_件数0101"
        strSQL += ",tb1.件数0102 as tb1_件数0102"
        strSQL += ",tb1.件数0103 as tb1_件数0103"
        strSQL += ",tb1.件数0104 as tb1_件数0104"
        strSQL += ",tb1.件数0105 as tb1_件数0105"
        strSQL += ",tb1.件数0106 as tb1_件数0106"
        strSQL += ",tb1.件数0107 as tb1_件数0107"
        strSQL += ",tb1.件数0108 as tb1_件数0108"
        strSQL += ",tb1.件数0109 as tb1_件数0109"
        strSQL += ",tb1.件数0110 as tb1_件数0110"
        strSQL += ",tb1.件数0111 as tb1_件数0111"
        strSQL += ",tb1.件数0112 as tb1_件数0112"
        strSQL += ",tb1.X0401 as tb1_X0401"
        strSQL += ",tb1.X0402 as tb1_X0402"
        strSQL += ",tb1.X0403 as tb1_X0403"
        strSQL += ",tb1.X0404 as tb1_X0404"
        strSQL += ",tb1.X0405 as tb1_X0405"
        strSQL += ",tb1.X0406 as tb1_X0406"
        strSQL += ",tb1.X04_7 as tb1_X04_7"
        strSQL += ",tb1.X04_8 as tb1_X04_8"
        strSQL += ",tb1.X0501 as tb1_X0501"
        strSQL += ",tb1.X0502 as tb1_X0502"
        strSQL += ",tb1.X0503 as tb1_X0503"
        strSQL += ",tb1.X0504 as tb1_X0504"
        strSQL += ",tb1.X0505 as tb1_X0505"
        strSQL += ",tb1.X0506 as tb1_X0506"
        strSQL += ",tb1.X05_7 as tb1_X05_7"
        strSQL += ",tb1.X05_8 as tb1_X05_8"
        strSQL += ",tb1.X0601 as tb1_X0601"
        strSQL += ",tb1.X0602 as tb1_X0602"
        strSQL += ",tb1.X0603 as tb1_X0603"
        strSQL += ",tb1.X0604 as tb1_X0604"
        strSQL += ",tb1.X0605 as tb1_X0605"
        strSQL += ",tb1.X0606 as tb1_X0606"
        strSQL += ",tb1.X06_7 as tb1_X06_7"
        strSQL += ",tb1.X06_8 as tb1_X06_8"
        strSQL += ",tb1.X0701 as tb1_X0701"
        strSQL += ",tb1.X0702 as tb1_X0702"
        strSQL += ",tb1.X0703 as tb1_X0703"
        strSQL += ",tb1.X0704 as tb1_X0704"
        strSQL += ",tb1.X0705 as tb1_X0705"
        strSQL += ",tb1.X0706 as tb1_X0706"
        strSQL += ",tb1.X07_7 as tb1_X07_7"
        strSQL += ",tb1.X07_8 as tb1_X07_8"
        strSQL += ",tb1.X0801 as tb1_X0801"
        strSQL += ",tb1.X0802 as tb1_X0802"
        strSQL += ",tb1.X0803 as tb1_X0803"
        strSQL += ",tb1.X0804 as tb1_X0804"
        strSQL += ",tb1.X0805 as tb1_X0805"
        strSQL += ",tb1.X0806 as tb1_X0806"
        strSQL += ",tb1.X08_7 as tb1_X08_7"
        strSQL += ",tb1.X08_8 as tb1_X08_8"
        strSQL += ",tb1.X0901 as tb1_X0901"
        strSQL += ",tb1.X0902 as tb1_X0902"
        strSQL += ",tb1.X0903 as tb1_X0903"
        strSQL += ",tb1.X0904 as tb1_X0904"
        strSQL += ",tb1.X0905 as tb1_X0905"
        strSQL += ",tb1.X0906 as tb1_X0906"
        strSQL += ",tb1.X09_7 as tb1_X09_7"
        strSQL += ",tb1.X09_8 as tb1_X09_8"
        strSQL += ",tb1.X10 as tb1_X10"
        ' tb2_X0301 to tb2_X0304 are the code columns that feed only the twelve 件数 counters. The
        ' remaining tb2 columns, from tb2_X0401 on, feed the amount sums one for one.
        strSQL += ",tb2.X0301 as tb2_X0301"
        strSQL += ",tb2.X0302 as tb2_X0302"
        strSQL += ",tb2.X0303 as tb2_X0303"
        strSQL += ",tb2.X0304 as tb2_X0304"
        strSQL += ",tb2.X0401 as tb2_X0401"
        strSQL += ",tb2.X0402 as tb2_X0402"
        strSQL += ",tb2.X0403 as tb2_X0403"
        strSQL += ",tb2.X0404 as tb2_X0404"
        strSQL += ",tb2.X0405 as tb2_X0405"
        strSQL += ",tb2.X0406 as tb2_X0406"
        strSQL += ",tb2.X04_7 as tb2_X04_7"
        strSQL += ",tb2.X04_8 as tb2_X04_8"
        strSQL += ",tb2.X0501 as tb2_X0501"
        strSQL += ",tb2.X0502 as tb2_X0502"
        strSQL += ",tb2.X0503 as tb2_X0503"
        strSQL += ",tb2.X0504 as tb2_X0504"
        strSQL += ",tb2.X0505 as tb2_X0505"
        strSQL += ",tb2.X0506 as tb2_X0506"
        strSQL += ",tb2.X05_7 as tb2_X05_7"
        strSQL += ",tb2.X05_8 as tb2_X05_8"
        strSQL += ",tb2.X0601 as tb2_X0601"
        strSQL += ",tb2.X0602 as tb2_X0602"
        strSQL += ",tb2.X0603 as tb2_X0603"
        strSQL += ",tb2.X0604 as tb2_X0604"
        strSQL += ",tb2.X0605 as tb2_X0605"
        strSQL += ",tb2.X0606 as tb2_X0606"
        strSQL += ",tb2.X06_7 as tb2_X06_7"
        strSQL += ",tb2.X06_8 as tb2_X06_8"
        strSQL += ",tb2.X0701 as tb2_X0701"
        strSQL += ",tb2.X0702 as tb2_X0702"
        strSQL += ",tb2.X0703 as tb2_X0703"
        strSQL += ",tb2.X0704 as tb2_X0704"
        strSQL += ",tb2.X0705 as tb2_X0705"
        strSQL += ",tb2.X0706 as tb2_X0706"
        strSQL += ",tb2.X07_7 as tb2_X07_7"
        strSQL += ",tb2.X07_8 as tb2_X07_8"
        strSQL += ",tb2.X0801 as tb2_X0801"
        strSQL += ",tb2.X0802 as tb2_X0802"
        strSQL += ",tb2.X0803 as tb2_X0803"
        strSQL += ",tb2.X0804 as tb2_X0804"
        strSQL += ",tb2.X0805 as tb2_X0805"
        strSQL += ",tb2.X0806 as tb2_X0806"
        strSQL += ",tb2.X08_7 as tb2_X08_7"
        strSQL += ",tb2.X08_8 as tb2_X08_8"
        strSQL += ",tb2.X0901 as tb2_X0901"
        strSQL += ",tb2.X0902 as tb2_X0902"
        strSQL += ",tb2.X0903 as tb2_X0903"
        strSQL += ",tb2.X0904 as tb2_X0904"
        strSQL += ",tb2.X0905 as tb2_X0905"
        strSQL += ",tb2.X0906 as tb2_X0906"
        strSQL += ",tb2.X09_7 as tb2_X09_7"
        strSQL += ",tb2.X09_8 as tb2_X09_8"
        strSQL += ",tb2.X10 as tb2_X10"
        ' tb1 is the summary table the totals are written into, and tb2 is the detail table they
        ' are gathered from. The join key is year plus prefecture number, so each result row is
        ' one detail row set beside a summary row with the same key.
        strSQL += " from 基盤安定表計 as tb1"
        strSQL += " inner join 基盤安定表 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号"
        ' The filter takes the year and prefecture from the two public fields, so both must be set
        ' before calling. The join then pairs every detail row of that year and prefecture with
        ' its summary row.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " and " & " tb1.年度 = tb2.年度 " & " and " & " tb1.都道府県番号 = tb2.都道府県番号"
        ' The Try covers both the select and every UPDATE. If the Nth update throws, the Catch is
        ' reached after N minus one updates have already been written, and nothing in this method
        ' undoes them.
        Try
            ' The select runs through ExecuteSql2, and its result is then used as an ODBC data
            ' reader. The writes below go through ExecuteSql instead. Both calls are bound at run
            ' time through the Object field.
            rs = db.ExecuteSql2(strSQL)
            ' With no matching rows nothing is updated, and the function still returns True,
            ' leaving the summary table as it was.
            If rs.HasRows Then
                ' Each pass reads one joined row, updates every counter and sum, and writes them
                ' out, so one UPDATE is issued per joined row. For example, detail rows with X0301
                ' values of 1, 3 and 1 leave 件数0101 at 2, 件数0102 at 0 and 件数0103 at 1. A code
                ' outside 1 to 3 is counted in none of the three.
                Do While rs.Read
                    件数0101 = IIf(rs("tb2_X0301") = 1, 件数0101 + 1, 件数0101)
                    件数0102 = IIf(rs("tb2_X0301") = 2, 件数0102 + 1, 件数0102)
                    件数0103 = IIf(rs("tb2_X0301") = 3, 件数0103 + 1, 件数0103)
                    件数0104 = IIf(rs("tb2_X0302") = 1, 件数0104 + 1, 件数0104)
                    件数0105 = IIf(rs("tb2_X0302") = 2, 件数0105 + 1, 件数0105)
                    件数0106 = IIf(rs("tb2_X0302") = 3, 件数0106 + 1, 件数0106)
                    件数0107 = IIf(rs("tb2_X0303") = 1, 件数0107 + 1, 件数0107)
                    件数0108 = IIf(rs("tb2_X0303") = 2, 件数0108 + 1, 件数0108)
                    件数0109 = IIf(rs("tb2_X0303") = 3, 件数0109 + 1, 件数0109)
                    件数0110 = IIf(rs("tb2_X0304") = 1, 件数0110 + 1, 件数0110)
                    件数0111 = IIf(rs("tb2_X0304") = 2, 件数0111 + 1, 件数0111)
                    件数0112 = IIf(rs("tb2_X0304") = 3, 件数0112 + 1, 件数0112)
                    ' Amount columns are summed straight across rows. Each total has the same name
                    ' as its source column in the detail table and is written back under that
                    ' name.
                    X0401 += rs("tb2_X0401")
                    ' The reader's indexer returns Object, so each addition is resolved at run
                    ' time. The result is converted back to Decimal when it is assigned to the
                    ' running total.
                    X0402 += rs("tb2_X0402")
                    X0403 += rs("tb2_X0403")
                    X0404 += rs("tb2_X0404")
                    X0405 += rs("tb2_X0405")
                    X0406 += rs("tb2_X0406")
                    X04_7 += rs("tb2_X04_7")
                    X04_8 += rs("tb2_X04_8")
                    ' The X05 group follows the same pattern as X04: six numbered columns plus _7
                    ' and _8. Each column adds into its own total.
                    X0501 += rs("tb2_X0501")
                    X0502 += rs("tb2_X0502")
                    X0503 += rs("tb2_X0503")
                    X0504 += rs("tb2_X0504")
                    X0505 += rs("tb2_X0505")
                    X0506 += rs("tb2_X0506")
                    X05_7 += rs("tb2_X05_7")
                    X05_8 += rs("tb2_X05_8")
                    X0601 += rs("tb2_X0601")
                    X0602 += rs("tb2_X0602")
                    X0603 += rs("tb2_X0603")
                    X0604 += rs("tb2_X0604")
                    X0605 += rs("tb2_X0605")
                    X0606 += rs("tb2_X0606")
                    X06_7 += rs("tb2_X06_7")
                    X06_8 += rs("tb2_X06_8")
                    X0701 += rs("tb2_X0701")
                    X0702 += rs("tb2_X0702")
                    X0703 += rs("tb2_X0703")
                    X0704 += rs("tb2_X0704")
                    X0705 += rs("tb2_X0705")
                    X0706 += rs("tb2_X0706")
                    X07_7 += rs("tb2_X07_7")
                    X07_8 += rs("tb2_X07_8")
                    ' The X08 and X09 groups keep the same eight-column layout. Reordering these
                    ' lines does not change the result, since each total depends only on its own
                    ' column.
                    X0801 += rs("tb2_X0801")
                    X0802 += rs("tb2_X0802")
                    X0803 += rs("tb2_X0803")
                    X0804 += rs("tb2_X0804")
                    X0805 += rs("tb2_X0805")
                    X0806 += rs("tb2_X0806")
                    X08_7 += rs("tb2_X08_7")
                    X08_8 += rs("tb2_X08_8")
                    X0901 += rs("tb2_X0901")
                    X0902 += rs("tb2_X0902")
                    X0903 += rs("tb2_X0903")
                    X0904 += rs("tb2_X0904")
                    X0905 += rs("tb2_X0905")
                    X0906 += rs("tb2_X0906")
                    X09_7 += rs("tb2_X09_7")
                    X09_8 += rs("tb2_X09_8")
                    ' X10 is the one total outside the X04 to X09 groups. It is also the last
                    ' assignment in the UPDATE built below.
                    X10 += rs("tb2_X10")

                    ' This UPDATE runs inside the loop, once per joined row, and writes the
                    ' running totals gathered so far. Only the write made after the last row
                    ' carries the totals over every detail row.
                    strSQL = "UPDATE 基盤安定表計 Set "
                    ' The counters are placed into the statement as unquoted numeric literals,
                    ' built from the Decimal values. For example, if the detail rows have X0401
                    ' values of 10, 20 and 30 in read order, the three successive UPDATEs set
                    ' X0401 to 10, then 30, then 60.
                    strSQL += " 件数0101 =  " & 件数0101
                    strSQL += ",件数0102 =  " & 件数0102
                    strSQL += ",件数0103 =  " & 件数0103
                    strSQL += ",件数0104 =  " & 件数0104
                    strSQL += ",件数0105 =  " & 件数0105
                    strSQL += ",件数0106 =  " & 件数0106
                    strSQL += ",件数0107 =  " & 件数0107
                    strSQL += ",件数0108 =  " & 件数0108
                    strSQL += ",件数0109 =  " & 件数0109
                    strSQL += ",件数0110 =  " & 件数0110
                    strSQL += ",件数0111 =  " & 件数0111
                    strSQL += ",件数0112 =  " & 件数0112
                    ' The amount totals follow in the same order as the select list, group by
                    ' group. Each assignment names the summary column whose detail counterpart
                    ' produced the total.
                    strSQL += ",X0401 =  " & X0401
                    strSQL += ",X0402 =  " & X0402
                    strSQL += ",X0403 =  " & X0403
                    strSQL += ",X0404 =  " & X0404
                    strSQL += ",X0405 =  " & X0405
                    strSQL += ",X0406 =  " & X0406
                    strSQL += ",X04_7 =  " & X04_7
                    strSQL += ",X04_8 =  " & X04_8
                    strSQL += ",X0501 =  " & X0501
                    strSQL += ",X0502 =  " & X0502
                    strSQL += ",X0503 =  " & X0503
                    strSQL += ",X0504 =  " & X0504
                    strSQL += ",X0505 =  " & X0505
                    strSQL += ",X0506 =  " & X0506
                    strSQL += ",X05_7 =  " & X05_7
                    strSQL += ",X05_8 =  " & X05_8
                    strSQL += ",X0601 =  " & X0601
                    strSQL += ",X0602 =  " & X0602
                    strSQL += ",X0603 =  " & X0603
                    strSQL += ",X0604 =  " & X0604
                    strSQL += ",X0605 =  " & X0605
                    strSQL += ",X0606 =  " & X0606
                    strSQL += ",X06_7 =  " & X06_7
                    strSQL += ",X06_8 =  " & X06_8
                    ' Keeping this SET list and the additions above in step matters. A total added
                    ' in the loop but missing here is gathered and then never written. A column
                    ' listed here but not summed is written as zero.
                    strSQL += ",X0701 =  " & X0701
                    strSQL += ",X0702 =  " & X0702
                    strSQL += ",X0703 =  " & X0703
                    strSQL += ",X0704 =  " & X0704
                    strSQL += ",X0705 =  " & X0705
                    strSQL += ",X0706 =  " & X0706
                    strSQL += ",X07_7 =  " & X07_7
                    strSQL += ",X07_8 =  " & X07_8
                    strSQL += ",X0801 =  " & X0801
                    strSQL += ",X0802 =  " & X0802
                    strSQL += ",X0803 =  " & X0803
                    strSQL += ",X0804 =  " & X0804
                    strSQL += ",X0805 =  " & X0805
                    strSQL += ",X0806 =  " & X0806
                    strSQL += ",X08_7 =  " & X08_7
                    strSQL += ",X08_8 =  " & X08_8
                    strSQL += ",X0901 =  " & X0901
                    strSQL += ",X0902 =  " & X0902
                    strSQL += ",X0903 =  " & X0903
                    strSQL += ",X0904 =  " & X0904
                    strSQL += ",X0905 =  " & X0905
                    strSQL += ",X0906 =  " & X0906
                    strSQL += ",X09_7 =  " & X09_7
                    strSQL += ",X09_8 =  " & X09_8
                    ' X10 closes the SET list without a trailing comma, so the where clause can be
                    ' appended directly after it.
                    strSQL += ",X10 =  " & X10
                    ' Each write targets the summary row paired with the current detail row,
                    ' through that summary row's own key.
                    strSQL += " where PKSEQ = " & rs("tb1_PKSEQ") & ";"
                    ' The return value of ExecuteSql is ignored. Any error it raises leaves the
                    ' loop and goes to the Catch, with the updates issued so far already applied.
                    ' The statement is built while the reader is still positioned on the current
                    ' row, since its key comes from that row.
                    Call db.ExecuteSql(strSQL)
                Loop
            End If
            基安集3 = True
        Catch ex As Exception
            ' Failure never returns False. The caller gets an exception whose message starts with
            ' the step name, with the original exception kept as the inner one.
            Throw New Exception("基安集3 " & ex.Message, ex)
        Finally
            ' rs starts as Nothing, so if the query itself throws there is no reader to dispose.
            ' Otherwise the reader is disposed on success and failure alike.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
    End Function
End Class
