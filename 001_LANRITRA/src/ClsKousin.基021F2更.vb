' Recomputes derived columns of the 様式21HF2 and 様式21HF2N tables for the current year and
' prefecture held in gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Both functions follow the same path: they build a
' select whose filter is chosen by gikbn1, open a reader through db.ExecuteSql2, and issue one
' UPDATE per row through db.ExecuteSql, keyed on PKSEQ. Each update rewrites four text columns,
' stores five totals that are each the sum of four component columns, and fills 省令8条 from Refer.
' 基021F2続更 also copies H001 from the matching 様式21HF2 row via Refer2. Either function returns True
' or throws an exception whose message starts with its own name.
Partial Public Class ClsKousin
    '**************************
    '* 様式第二-21-2表の2　直接入力 *
    '**************************
    Public Function 基021F2更(ByVal gikbn1 As Integer) As Boolean
        '2018/02/19 タスク #1126 【H30年度対応】コード表③_前期高齢者指標（保険者⇒市町村へ処理区分変更）
        '2018/03/23 タスク #1259 【H30年度対応】再計算処理
        Dim rk As Data.Odbc.OdbcDataReader = Nothing
        ' This becomes True only after the whole loop finishes, and the Catch rethrows, so a
        ' caller never actually receives False.
        Dim flg As Boolean = False 'エラーフラグ
        Dim SQLtxt As String

        ' The select includes H001 and the H056I to H060I totals as well as their inputs, but the
        ' loop reads only the key columns, PKSEQ, the four text fields and the twenty component
        ' values.
        SQLtxt = "select "
        SQLtxt = SQLtxt + " tb1.PKSEQ as tb1_PKSEQ"
        SQLtxt = SQLtxt + ",tb1.年度 as tb1_年度"
        SQLtxt = SQLtxt + ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLtxt = SQLtxt + ",tb1.保険者番号 as tb1_保険者番号"
        SQLtxt = SQLtxt + ",tb1.H001 as tb1_H001"
        SQLtxt = SQLtxt + ",tb1.H01001 as tb1_H01001"
        SQLtxt = SQLtxt + ",tb1.H01002 as tb1_H01002"
        SQLtxt = SQLtxt + ",tb1.H01003 as tb1_H01003"
        SQLtxt = SQLtxt + ",tb1.H01004 as tb1_H01004"
        SQLtxt = SQLtxt + ",tb1.H05601 as tb1_H05601"
        SQLtxt = SQLtxt + ",tb1.H05602 as tb1_H05602"
        SQLtxt = SQLtxt + ",tb1.H05603 as tb1_H05603"
        SQLtxt = SQLtxt + ",tb1.H05604 as tb1_H05604"
        SQLtxt = SQLtxt + ",tb1.H05701 as tb1_H05701"
        SQLtxt = SQLtxt + ",tb1.H05702 as tb1_H05702"
        SQLtxt = SQLtxt + ",tb1.H05703 as tb1_H05703"
        SQLtxt = SQLtxt + ",tb1.H05704 as tb1_H05704"
        SQLtxt = SQLtxt + ",tb1.H05801 as tb1_H05801"
        SQLtxt = SQLtxt + ",tb1.H05802 as tb1_H05802"
        SQLtxt = SQLtxt + ",tb1.H05803 as tb1_H05803"
        SQLtxt = SQLtxt + ",tb1.H05804 as tb1_H05804"
        SQLtxt = SQLtxt + ",tb1.H05901 as tb1_H05901"
        SQLtxt = SQLtxt + ",tb1.H05902 as tb1_H05902"
        SQLtxt = SQLtxt + ",tb1.H05903 as tb1_H05903"
        SQLtxt = SQLtxt + ",tb1.H05904 as tb1_H05904"
        SQLtxt = SQLtxt + ",tb1.H06001 as tb1_H06001"
        SQLtxt = SQLtxt + ",tb1.H06002 as tb1_H06002"
        SQLtxt = SQLtxt + ",tb1.H06003 as tb1_H06003"
        SQLtxt = SQLtxt + ",tb1.H06004 as tb1_H06004"
        SQLtxt = SQLtxt + ",tb1.H056I as tb1_H056I"
        SQLtxt = SQLtxt + ",tb1.H057I as tb1_H057I"
        SQLtxt = SQLtxt + ",tb1.H058I as tb1_H058I"
        SQLtxt = SQLtxt + ",tb1.H059I as tb1_H059I"
        SQLtxt = SQLtxt + ",tb1.H060I as tb1_H060I"
        SQLtxt = SQLtxt + ",tb1.省令8条 as tb1_省令8条"
        SQLtxt = SQLtxt + " from 様式21HF2 as tb1"
        ' gikbn1 is written into the SQL as a literal, so the database picks the branch. 0 limits
        ' rows to the single insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 1 takes every insurer whose 保険者マスタ row for the
        ' same TCD and HCD has SEL = 1, and any other value matches no row. An insurer with no
        ' master row makes the subquery NULL, so it is excluded under 1.
        SQLtxt = SQLtxt + " " &
            " where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
            " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " &
            " and  (( " & gikbn1.ToString & " = 0 " &
            " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" &
            " or  ( " & gikbn1.ToString() & "= 1 " &
            " and  " & " " &
            "(select SEL from 保険者マスタ where " &
            " TCD = tb1.都道府県番号 " &
            " and  HCD = tb1.保険者番号) " &
            " = 1" &
            ")) "

        Try
            ' The reader is held in rk so that the Finally block can dispose it whether or not the
            ' loop fails.
            rk = db.ExecuteSql2(SQLtxt)

            ' With no matching rows the loop is skipped and the function still reports success.
            If rk.HasRows Then
                Do While rk.Read
                    Dim nendo As Date
                    Dim todoufuken As Decimal
                    Dim hokenjya As Decimal

                    ' The year, prefecture and insurer of the row are kept only to build the
                    ' condition passed to Refer.
                    nendo = rk("tb1_年度")
                    todoufuken = rk("tb1_都道府県番号")
                    hokenjya = rk("tb1_保険者番号")

                    Dim H01001 As String
                    Dim H01002 As String
                    Dim H01003 As String
                    Dim H01004 As String

                    Dim H05601 As Decimal
                    Dim H05602 As Decimal
                    Dim H05603 As Decimal
                    Dim H05604 As Decimal
                    Dim H05701 As Decimal
                    Dim H05702 As Decimal
                    Dim H05703 As Decimal
                    Dim H05704 As Decimal
                    Dim H05801 As Decimal
                    Dim H05802 As Decimal
                    Dim H05803 As Decimal
                    Dim H05804 As Decimal
                    Dim H05901 As Decimal
                    Dim H05902 As Decimal
                    Dim H05903 As Decimal
                    Dim H05904 As Decimal
                    Dim H06001 As Decimal
                    Dim H06002 As Decimal
                    Dim H06003 As Decimal
                    Dim H06004 As Decimal

                    Dim SQL As String
                    ' A null text value becomes an empty string, so the update writes '' and
                    ' Replace is never called on a null.
                    H01001 = IIf(IsDBNull(rk("tb1_H01001")), "", rk("tb1_H01001"))
                    H01002 = IIf(IsDBNull(rk("tb1_H01002")), "", rk("tb1_H01002"))
                    H01003 = IIf(IsDBNull(rk("tb1_H01003")), "", rk("tb1_H01003"))
                    H01004 = IIf(IsDBNull(rk("tb1_H01004")), "", rk("tb1_H01004"))

                    ' Component values are cast without a DBNull check, so a null in any of them
                    ' throws here. The Catch wraps that exception, and no later row is processed.
                    H05601 = rk("tb1_H05601")
                    H05602 = rk("tb1_H05602")
                    H05603 = rk("tb1_H05603")
                    H05604 = rk("tb1_H05604")
                    H05701 = rk("tb1_H05701")
                    H05702 = rk("tb1_H05702")
                    H05703 = rk("tb1_H05703")
                    H05704 = rk("tb1_H05704")
                    H05801 = rk("tb1_H05801")
                    H05802 = rk("tb1_H05802")
                    H05803 = rk("tb1_H05803")
                    H05804 = rk("tb1_H05804")
                    H05901 = rk("tb1_H05901")
                    H05902 = rk("tb1_H05902")
                    H05903 = rk("tb1_H05903")
                    H05904 = rk("tb1_H05904")
                    H06001 = rk("tb1_H06001")
                    H06002 = rk("tb1_H06002")
                    H06003 = rk("tb1_H06003")
                    H06004 = rk("tb1_H06004")

                    ' Text values are embedded as quoted literals with single quotes doubled, so a
                    ' value a'b is written as 'a''b'.
                    SQL = "UPDATE 様式21HF2 SET "
                    SQL &= " H01001 =  '" & H01001.Replace("'", "''") & "'"
                    SQL &= ",H01002 =  '" & H01002.Replace("'", "''") & "'"
                    SQL &= ",H01003 =  '" & H01003.Replace("'", "''") & "'"
                    SQL &= ",H01004 =  '" & H01004.Replace("'", "''") & "'"
                    ' In Visual Basic + binds tighter than &, so the four decimals are summed
                    ' before the result is appended. For components 10, 20, 0 and 5 the text
                    ' becomes H056I = 35. H057I to H060I are built the same way from their own
                    ' four columns.
                    SQL &= ",H056I =  " & H05601 + H05602 + H05603 + H05604
                    SQL &= ",H057I =  " & H05701 + H05702 + H05703 + H05704
                    SQL &= ",H058I =  " & H05801 + H05802 + H05803 + H05804
                    SQL &= ",H059I =  " & H05901 + H05902 + H05903 + H05904
                    SQL &= ",H060I =  " & H06001 + H06002 + H06003 + H06004
                    ' 省令8条 receives, in quotes, the string Refer returns for table 算定省令, column
                    ' 基盤, and a condition matching NENDO, TCD and HCD to this row's year,
                    ' prefecture and insurer. The year is concatenated from the Date variable
                    ' nendo.
                    SQL &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & nendo & "' And TCD = " & todoufuken & " And HCD = " & hokenjya, "") & "'"
                    ' PKSEQ ties each update to the row just read, so rows outside the filter are
                    ' left untouched.
                    SQL += " where PKSEQ = " & rk("tb1_PKSEQ") & ";"

                    ' One UPDATE statement runs for each row while the reader is still open.
                    db.ExecuteSql(SQL)

                Loop

            End If
            ' This is reached only when every row's update has run without an exception.
            flg = True

        Catch ex As Exception
            ' The message gets the function name as a prefix, and the original exception is kept
            ' as InnerException.
            Throw New System.Exception("基021F2更 " & ex.Message, ex)

        Finally
            ' Disposal runs on both the success and failure paths. rk is still Nothing if
            ' ExecuteSql2 itself threw.
            If rk IsNot Nothing Then rk.Dispose()
        End Try
        Return flg
    End Function
    '**************************
    '* 様式第二-21-2表の2（～48）　直接入力 *
    '**************************
    Public Function 基021F2続更(ByVal gikbn1 As Integer) As Boolean
        '2018/02/19 タスク #1126 【H30年度対応】コード表③_前期高齢者指標（保険者⇒市町村へ処理区分変更）
        '2018/03/23 タスク #1259 【H30年度対応】再計算処理
        Dim rk As Data.Odbc.OdbcDataReader = Nothing
        ' As in 基021F2更, this stays False only on the exception path, and that path rethrows.
        Dim flg As Boolean = False 'エラーフラグ
        Dim SQLtxt As String

        SQLtxt = "select "
        SQLtxt = SQLtxt + " tb1.PKSEQ as tb1_PKSEQ"
        SQLtxt = SQLtxt + ",tb1.年度 as tb1_年度"
        SQLtxt = SQLtxt + ",tb1.都道府県番号 as tb1_都道府県番号"
        SQLtxt = SQLtxt + ",tb1.保険者番号 as tb1_保険者番号"
        SQLtxt = SQLtxt + ",tb1.H001 as tb1_H001"
        SQLtxt = SQLtxt + ",tb1.H01001 as tb1_H01001"
        SQLtxt = SQLtxt + ",tb1.H01002 as tb1_H01002"
        SQLtxt = SQLtxt + ",tb1.H01003 as tb1_H01003"
        SQLtxt = SQLtxt + ",tb1.H01004 as tb1_H01004"
        SQLtxt = SQLtxt + ",tb1.H05601 as tb1_H05601"
        SQLtxt = SQLtxt + ",tb1.H05602 as tb1_H05602"
        SQLtxt = SQLtxt + ",tb1.H05603 as tb1_H05603"
        SQLtxt = SQLtxt + ",tb1.H05604 as tb1_H05604"
        SQLtxt = SQLtxt + ",tb1.H05701 as tb1_H05701"
        SQLtxt = SQLtxt + ",tb1.H05702 as tb1_H05702"
        SQLtxt = SQLtxt + ",tb1.H05703 as tb1_H05703"
        SQLtxt = SQLtxt + ",tb1.H05704 as tb1_H05704"
        SQLtxt = SQLtxt + ",tb1.H05801 as tb1_H05801"
        SQLtxt = SQLtxt + ",tb1.H05802 as tb1_H05802"
        SQLtxt = SQLtxt + ",tb1.H05803 as tb1_H05803"
        SQLtxt = SQLtxt + ",tb1.H05804 as tb1_H05804"
        SQLtxt = SQLtxt + ",tb1.H05901 as tb1_H05901"
        SQLtxt = SQLtxt + ",tb1.H05902 as tb1_H05902"
        SQLtxt = SQLtxt + ",tb1.H05903 as tb1_H05903"
        SQLtxt = SQLtxt + ",tb1.H05904 as tb1_H05904"
        SQLtxt = SQLtxt + ",tb1.H06001 as tb1_H06001"
        SQLtxt = SQLtxt + ",tb1.H06002 as tb1_H06002"
        SQLtxt = SQLtxt + ",tb1.H06003 as tb1_H06003"
        SQLtxt = SQLtxt + ",tb1.H06004 as tb1_H06004"
        SQLtxt = SQLtxt + ",tb1.H056I as tb1_H056I"
        SQLtxt = SQLtxt + ",tb1.H057I as tb1_H057I"
        SQLtxt = SQLtxt + ",tb1.H058I as tb1_H058I"
        SQLtxt = SQLtxt + ",tb1.H059I as tb1_H059I"
        SQLtxt = SQLtxt + ",tb1.H060I as tb1_H060I"
        SQLtxt = SQLtxt + ",tb1.省令8条 as tb1_省令8条"
        ' The column list and filter match 基021F2更, but rows are read from 様式21HF2N and later
        ' written back to it.
        SQLtxt = SQLtxt + " from 様式21HF2N as tb1"
        ' gikbn1 selects between one insurer and the SEL = 1 insurers exactly as in 基021F2更. A
        ' value other than 0 or 1 matches nothing.
        SQLtxt = SQLtxt + " " &
            " where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " &
            " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " &
            " and  (( " & gikbn1.ToString & " = 0 " &
            " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ")" &
            " or  ( " & gikbn1.ToString() & "= 1 " &
            " and  " & " " &
            "(select SEL from 保険者マスタ where " &
            " TCD = tb1.都道府県番号 " &
            " and  HCD = tb1.保険者番号) " &
            " = 1" &
            ")) "

        Try
            rk = db.ExecuteSql2(SQLtxt)

            If rk.HasRows Then
                Do While rk.Read
                    Dim nendo As Date
                    Dim todoufuken As Decimal
                    Dim hokenjya As Decimal

                    ' These keys feed both the Refer2 lookup into 様式21HF2 and the Refer lookup
                    ' into 算定省令.
                    nendo = rk("tb1_年度")
                    todoufuken = rk("tb1_都道府県番号")
                    hokenjya = rk("tb1_保険者番号")

                    Dim H01001 As String
                    Dim H01002 As String
                    Dim H01003 As String
                    Dim H01004 As String

                    Dim H05601 As Decimal
                    Dim H05602 As Decimal
                    Dim H05603 As Decimal
                    Dim H05604 As Decimal
                    Dim H05701 As Decimal
                    Dim H05702 As Decimal
                    Dim H05703 As Decimal
                    Dim H05704 As Decimal
                    Dim H05801 As Decimal
                    Dim H05802 As Decimal
                    Dim H05803 As Decimal
                    Dim H05804 As Decimal
                    Dim H05901 As Decimal
                    Dim H05902 As Decimal
                    Dim H05903 As Decimal
                    Dim H05904 As Decimal
                    Dim H06001 As Decimal
                    Dim H06002 As Decimal
                    Dim H06003 As Decimal
                    Dim H06004 As Decimal

                    Dim SQL As String
                    ' Null text is mapped to an empty string before quotes are doubled, as in
                    ' 基021F2更.
                    H01001 = IIf(IsDBNull(rk("tb1_H01001")), "", rk("tb1_H01001"))
                    H01002 = IIf(IsDBNull(rk("tb1_H01002")), "", rk("tb1_H01002"))
                    H01003 = IIf(IsDBNull(rk("tb1_H01003")), "", rk("tb1_H01003"))
                    H01004 = IIf(IsDBNull(rk("tb1_H01004")), "", rk("tb1_H01004"))

                    ' A null component throws during the cast to Decimal, and the loop stops at
                    ' that row.
                    H05601 = rk("tb1_H05601")
                    H05602 = rk("tb1_H05602")
                    H05603 = rk("tb1_H05603")
                    H05604 = rk("tb1_H05604")
                    H05701 = rk("tb1_H05701")
                    H05702 = rk("tb1_H05702")
                    H05703 = rk("tb1_H05703")
                    H05704 = rk("tb1_H05704")
                    H05801 = rk("tb1_H05801")
                    H05802 = rk("tb1_H05802")
                    H05803 = rk("tb1_H05803")
                    H05804 = rk("tb1_H05804")
                    H05901 = rk("tb1_H05901")
                    H05902 = rk("tb1_H05902")
                    H05903 = rk("tb1_H05903")
                    H05904 = rk("tb1_H05904")
                    H06001 = rk("tb1_H06001")
                    H06002 = rk("tb1_H06002")
                    H06003 = rk("tb1_H06003")
                    H06004 = rk("tb1_H06004")

                    SQL = "UPDATE 様式21HF2N SET "
                    ' H001 is copied from the 様式21HF2 row with the same year, prefecture and
                    ' insurer, using the value Refer2 returns. Unlike the text columns, it is
                    ' appended without quotes.
                    SQL &= " H001 =  " & Refer2("様式21HF2", "H001", "年度 = '" & nendo & "' And 都道府県番号 = " & todoufuken & " And 保険者番号 = " & hokenjya, "")
                    SQL &= ",H01001 =  '" & H01001.Replace("'", "''") & "'"
                    SQL &= ",H01002 =  '" & H01002.Replace("'", "''") & "'"
                    SQL &= ",H01003 =  '" & H01003.Replace("'", "''") & "'"
                    SQL &= ",H01004 =  '" & H01004.Replace("'", "''") & "'"
                    ' The totals are derived exactly as in 基021F2更. For example, components 1, 2,
                    ' 3 and 4 give H056I = 10.
                    SQL &= ",H056I =  " & H05601 + H05602 + H05603 + H05604
                    SQL &= ",H057I =  " & H05701 + H05702 + H05703 + H05704
                    SQL &= ",H058I =  " & H05801 + H05802 + H05803 + H05804
                    SQL &= ",H059I =  " & H05901 + H05902 + H05903 + H05904
                    SQL &= ",H060I =  " & H06001 + H06002 + H06003 + H06004
                    ' This is the same 算定省令 lookup as in 基021F2更, keyed on this row's year,
                    ' prefecture and insurer.
                    SQL &= ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & nendo & "' And TCD = " & todoufuken & " And HCD = " & hokenjya, "") & "'"
                    ' The update targets 様式21HF2N by PKSEQ, so the 様式21HF2 row read for H001 is
                    ' not modified here.
                    SQL += " where PKSEQ = " & rk("tb1_PKSEQ") & ";"

                    db.ExecuteSql(SQL)

                Loop

            End If
            flg = True

        Catch ex As Exception
            ' The prefix names this function, so a caller can tell which table's recalculation
            ' failed.
            Throw New System.Exception("基021F2続更 " & ex.Message, ex)

        Finally
            If rk IsNot Nothing Then rk.Dispose()
        End Try
        ' Returns True whenever no exception occurred, including when no rows matched.
        Return flg

    End Function
End Class
