' Recalculates the summary columns of 基盤安定表 for the current year and prefecture, but only for
' insurers whose Y024F value in 基様式選択表 is 0. A data reader over the matching rows drives the loop.
' For each row, Refer2 pulls values from 様式24H0 and 様式24H keyed by year, prefecture and insurer,
' and H041 decides which column of each pair receives each lookup. An UPDATE keyed by PKSEQ then
' writes the results back. Option Strict Off lets the reader's Object fields be assigned to typed
' variables and added together without casts.
Option Strict Off
Imports CHKIB.Common
Imports System.Environment

Partial Public Class ClsSumm

    ''' <summary>
    ''' 基盤安定表の更新(※１:保険者分のみ)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>3496:2020年3月追加対応</remarks>
    Function 基安更4() As Boolean
        ' Starts as Nothing so the Finally block can tell whether the query ever returned a
        ' reader.
        Dim dr As Odbc.OdbcDataReader = Nothing
        基安更4 = False

        'ｻﾏﾘｰ入力項目
        Dim sql As String = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.X0204 as tb1_X0204"    '薬剤費：入力
        sql += ",tb1.X0304 as tb1_X0304"    '医科input
        sql += ",tb1.X04_7 as tb1_X04_7"    '支払件数(月遅れ)
        sql += ",tb1.X04_8 as tb1_X04_8"    '支払件数(年度内)
        sql += ",tb1.X05_7 as tb1_X05_7"    '診療費(月遅れ)
        sql += ",tb1.X05_8 as tb1_X05_8"    '診療費(年度内)
        sql += ",tb1.X06_7 as tb1_X06_7"    '薬剤費（調剤）(月遅れ)
        sql += ",tb1.X06_8 as tb1_X06_8"    '薬剤費（調剤）(年度内)
        sql += ",tb1.X07_7 as tb1_X07_7"    '費用額(月遅れ)
        sql += ",tb1.X07_8 as tb1_X07_8"    '費用額(年度内)
        sql += ",tb1.X08_7 as tb1_X08_7"    '療養費等(月遅れ)
        sql += ",tb1.X08_8 as tb1_X08_8"    '療養費等(年度内)
        sql += ",tb1.X09_7 as tb1_X09_7"    '調剤(月遅れ)
        sql += ",tb1.X09_8 as tb1_X09_8"    '調剤(年度内)
        sql += ",tb1.X10 as tb1_X10"
        sql += ",tb1.X0904 as tb1_X0904"    'レセプト電算処理システムで処理されたレセプト以外
        sql += ",tb1.X0905 as tb1_X0905"    '海外療養費
        sql += ",tb1.X0906 as tb1_X0906"    '訪問看護療養費
        sql += " from 基盤安定表 as tb1"
        ' Year and prefecture come from the globals gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. The correlated
        ' subquery matches 基様式選択表 on year, prefecture and insurer. When no row matches, the
        ' subquery yields NULL, which fails the "= 0" test, so that 基盤安定表 row is skipped.
        sql += "  where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & _
               " and " & "  " & _
                    "(select Y024F from 基様式選択表 where " & _
                    " NENDO = tb1.年度 " & " and " & _
                    " TCD = tb1.都道府県番号 " & " and " & _
                    " HCD = tb1.保険者番号) " & " = 0 "

        Try
            dr = db.ExecuteSql2(sql)
            ' With no matching rows nothing is updated, and the function still returns True.
            If dr.HasRows Then
                While dr.Read
                    '現在のサマリー項目
                    Dim dNendo As Date = dr!tb1_年度            '年度
                    Dim dTodouhuken As Decimal = dr!tb1_都道府県番号
                    Dim dHokenja As Decimal = dr!tb1_保険者番号

                    'サマリーの定形入力項目(単年度)
                    Dim dKeta As Decimal
                    Dim dHCD As Decimal

                    Dim dX04_7 As Decimal
                    Dim dX04_8 As Decimal
                    Dim dX05_7 As Decimal
                    Dim dX05_8 As Decimal
                    Dim dX06_7 As Decimal
                    Dim dX06_8 As Decimal
                    Dim dX07_7 As Decimal
                    Dim dX07_8 As Decimal
                    Dim dX08_7 As Decimal
                    Dim dX08_8 As Decimal
                    Dim dX10 As Decimal

                    '-------------------------------------------------------------------------------------
                    dKeta = Refer2("様式24H0", "H041", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                          " And 保険者番号 = " & dHokenja, "")
                    ' The H041 value is written to X0304 and also serves as the switch for every
                    ' split below.
                    dHCD = dKeta

                    ' IIf is an ordinary function, so both branches, including each Refer2 lookup,
                    ' are evaluated every time and only one result is kept. With H041 = 1, X04_7
                    ' gets H093 and X05_7 gets 0. With any other value, such as 0, X04_7 gets 0
                    ' and X05_7 gets H093. H236, H096 and H246 are split the same way between the
                    ' X04/X05 and X06/X07 pairs.
                    dX04_7 = IIf(dHCD = 1, Refer2("様式24H0", "H093", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '支払件数（月遅れ）
                    dX04_8 = IIf(dHCD = 1, Refer2("様式24H", "H236", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '支払件数（年度内）
                    dX05_7 = IIf(dHCD = 1, 0, Refer2("様式24H0", "H093", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""))    '診療費（月遅れ）
                    dX05_8 = IIf(dHCD = 1, 0, Refer2("様式24H", "H236", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""))    '診療費（年度内）
                    dX06_7 = IIf(dHCD = 1, Refer2("様式24H0", "H096", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '薬剤費（調剤）（月遅れ）
                    dX06_8 = IIf(dHCD = 1, Refer2("様式24H", "H246", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '薬剤費（調剤）（年度内）
                    dX07_7 = IIf(dHCD = 1, 0, Refer2("様式24H0", "H096", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""))    '費用額（月遅れ）
                    dX07_8 = IIf(dHCD = 1, 0, Refer2("様式24H", "H246", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""))    '費用額（年度内）
                    ' H099 and H256 are used only when H041 is 1; otherwise both X08 columns are
                    ' 0, and no other column receives these values.
                    dX08_7 = IIf(dHCD = 1, Refer2("様式24H0", "H099", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '療養費等（月遅れ）
                    dX08_8 = IIf(dHCD = 1, Refer2("様式24H", "H256", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                                    " And 保険者番号 = " & dHokenja, ""), 0)    '療養費等（年度内）

                    ' In each X04/X05 and X06/X07 pair, one column holds the lookup and the other
                    ' holds 0. So this sum is H236 + H246, plus H256 when H041 is 1.
                    dX10 = dX04_8 + dX05_8 + dX06_8 + dX07_8 + dX08_8   '療養費総額（年度内）

                    Dim sKBasql As String = "UPDATE 基盤安定表 SET "
                    sKBasql += " X0204 =  " & Refer2("様式24H0", "H022", "年度 = '" & dNendo & "' And 都道府県番号 = " & dTodouhuken &
                          " And 保険者番号 = " & dHokenja, "")  '薬剤費(調剤)
                    sKBasql += ",X0304 =  " & dKeta          '一般診療所
                    sKBasql += ",X04_7 =  " & dX04_7         '支払件数（月遅れ）
                    sKBasql += ",X04_8 =  " & dX04_8         '支払件数（年度内）
                    sKBasql += ",X05_7 =  " & dX05_7         '診療費（月遅れ）
                    sKBasql += ",X05_8 =  " & dX05_8         '診療費（年度内）
                    sKBasql += ",X06_7 =  " & dX06_7         '薬剤費（調剤）（月遅れ）
                    sKBasql += ",X06_8 =  " & dX06_8         '薬剤費（調剤）（年度内）
                    sKBasql += ",X07_7 =  " & dX07_7         '費用額（月遅れ）
                    sKBasql += ",X07_8 =  " & dX07_8         '費用額（年度内）
                    sKBasql += ",X08_7 =  " & dX08_7         '療養費等（月遅れ)
                    sKBasql += ",X08_8 =  " & dX08_8         '療養費等（年度内）
                    ' This is the same sum for the 月遅れ columns: H093 + H096, plus H099 when H041
                    ' is 1.
                    sKBasql += ",X09_7 =  " & (dX04_7 + dX05_7 + dX06_7 + dX07_7 + dX08_7)    '調剤（月遅れ）
                    sKBasql += ",X09_8 =  " & dX10           '調剤（年度内）
                    ' Adds the reader's X0904, X0905 and X0906, which this method does not
                    ' recalculate, to dX10 and halves the total. For example, 100 + 0 + 50 + 1001
                    ' = 1151 gives 575.5 before cm.Round with 0 digits, and "{0:0}" writes the
                    ' result without decimals.
                    sKBasql += ",X10 =  " & String.Format("{0:0}", cm.Round((dr!tb1_X0904 + dr!tb1_X0905 + dr!tb1_X0906 + dX10) * 1 / 2, 0, 1))             '療養費総額（医科分）（年度内）
                    ' Each row is updated while the reader is still open, and nothing in this
                    ' method undoes earlier rows if a later update fails.
                    sKBasql += " where PKSEQ = " & dr!tb1_PKSEQ & ";"
                    db.ExecuteSql(sKBasql)

                End While
            End If

            基安更4 = True
        Catch ex As Exception
            ' Every failure is rethrown with the function name prefixed and the original as the
            ' inner exception, so this method never actually returns False.
            Throw New Exception("基安更4 " & ex.Message, ex)
        Finally
            If dr IsNot Nothing Then
                ' Runs on both the success and failure paths, so the reader is disposed either
                ' way.
                dr.Dispose()
            End If
        End Try
    End Function

End Class
