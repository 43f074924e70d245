Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' Recomputes the staffing columns of 様式21HF3N and 様式21HF32N for year gﾈﾝﾄﾞ and prefecture
    ''' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, one joined row pair per insurer. Returns True once every row is written.
    ''' Failures are rethrown, so the caller never receives False.
    ''' </summary>
    Public Function 基021F3続更(gikbn1 As Integer) As Boolean
        ' Starts as Nothing so the Finally block can tell whether a reader was ever produced; if
        ' ExecuteSql2 throws, there is nothing to dispose.
        Dim dR As OdbcDataReader = Nothing
        ' Stays False until the last joined row has been processed; because the Catch rethrows,
        ' this value is only returned after a run that completed.
        Dim bRtn As Boolean = False
        ' One buffer is reused: it first holds the joined SELECT, then is rebuilt for each of the
        ' two UPDATE statements per row, so each UPDATE must start with a plain assignment rather
        ' than an append.
        Dim strSQL As String

        strSQL = "select "
        ' Both primary keys are selected so each UPDATE can address exactly one row per table; the
        ' join keys are not used in the WHERE clauses of the updates.
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        ' The three key columns are read back per row and reused as the filter for every lookup in
        ' 様式21HF1N, 様式21HF2N and 算定省令.
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        ' H071xx are the bases for the 様式21HF3N group H078xx to H080xx; they are loaded into
        ' locals once per row below.
        strSQL += ",tb1.H07101 as tb1_H07101"
        strSQL += ",tb1.H07102 as tb1_H07102"
        strSQL += ",tb1.H07103 as tb1_H07103"
        strSQL += ",tb1.H07104 as tb1_H07104"
        ' The current values of the computed columns are selected too, because when 入力フラグ is 1 the
        ' update writes these exact values back instead of recomputing them.
        strSQL += ",tb1.H07801 as tb1_H07801"
        strSQL += ",tb1.H07802 as tb1_H07802"
        strSQL += ",tb1.H07803 as tb1_H07803"
        strSQL += ",tb1.H07804 as tb1_H07804"
        strSQL += ",tb1.H07901 as tb1_H07901"
        strSQL += ",tb1.H07902 as tb1_H07902"
        strSQL += ",tb1.H07903 as tb1_H07903"
        strSQL += ",tb1.H07904 as tb1_H07904"
        strSQL += ",tb1.H08001 as tb1_H08001"
        strSQL += ",tb1.H08002 as tb1_H08002"
        strSQL += ",tb1.H08003 as tb1_H08003"
        strSQL += ",tb1.H08004 as tb1_H08004"
        strSQL += ",tb1.H08101 as tb1_H08101"
        strSQL += ",tb1.H08102 as tb1_H08102"
        strSQL += ",tb1.H08103 as tb1_H08103"
        strSQL += ",tb1.H08104 as tb1_H08104"
        strSQL += ",tb1.H08801 as tb1_H08801"
        strSQL += ",tb1.H08802 as tb1_H08802"
        strSQL += ",tb1.H08803 as tb1_H08803"
        strSQL += ",tb1.H08804 as tb1_H08804"
        strSQL += ",tb1.H08901 as tb1_H08901"
        strSQL += ",tb1.H08902 as tb1_H08902"
        strSQL += ",tb1.H08903 as tb1_H08903"
        strSQL += ",tb1.H08904 as tb1_H08904"
        strSQL += ",tb1.H09001 as tb1_H09001"
        strSQL += ",tb1.H09002 as tb1_H09002"
        strSQL += ",tb1.H09003 as tb1_H09003"
        strSQL += ",tb1.H09004 as tb1_H09004"
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        ' 入力フラグ is one value per joined pair and decides, for both UPDATE statements, whether the
        ' row keeps its stored figures or gets recomputed ones.
        strSQL += ",tb2.入力フラグ as tb2_入力フラグ"
        ' H091xx and H101xx are the bases of the 様式21HF32N groups; the remaining tb2 columns are
        ' the stored results kept when 入力フラグ is 1.
        strSQL += ",tb2.H09101 as tb2_H09101"
        strSQL += ",tb2.H09102 as tb2_H09102"
        strSQL += ",tb2.H09103 as tb2_H09103"
        strSQL += ",tb2.H09104 as tb2_H09104"
        strSQL += ",tb2.H09801 as tb2_H09801"
        strSQL += ",tb2.H09802 as tb2_H09802"
        strSQL += ",tb2.H09803 as tb2_H09803"
        strSQL += ",tb2.H09804 as tb2_H09804"
        strSQL += ",tb2.H09901 as tb2_H09901"
        strSQL += ",tb2.H09902 as tb2_H09902"
        strSQL += ",tb2.H09903 as tb2_H09903"
        strSQL += ",tb2.H09904 as tb2_H09904"
        strSQL += ",tb2.H10001 as tb2_H10001"
        strSQL += ",tb2.H10002 as tb2_H10002"
        strSQL += ",tb2.H10003 as tb2_H10003"
        strSQL += ",tb2.H10004 as tb2_H10004"
        strSQL += ",tb2.H10101 as tb2_H10101"
        strSQL += ",tb2.H10102 as tb2_H10102"
        strSQL += ",tb2.H10103 as tb2_H10103"
        strSQL += ",tb2.H10104 as tb2_H10104"
        strSQL += ",tb2.H10801 as tb2_H10801"
        strSQL += ",tb2.H10802 as tb2_H10802"
        strSQL += ",tb2.H10803 as tb2_H10803"
        strSQL += ",tb2.H10804 as tb2_H10804"
        strSQL += ",tb2.H10901 as tb2_H10901"
        strSQL += ",tb2.H10902 as tb2_H10902"
        strSQL += ",tb2.H10903 as tb2_H10903"
        strSQL += ",tb2.H10904 as tb2_H10904"
        strSQL += ",tb2.H11001 as tb2_H11001"
        strSQL += ",tb2.H11002 as tb2_H11002"
        strSQL += ",tb2.H11003 as tb2_H11003"
        strSQL += ",tb2.H11004 as tb2_H11004"
        ' tb1 is the 様式21HF3N side; every tb1_ alias above comes from it, and the tb2_ aliases
        ' come from the joined 様式21HF32N.
        strSQL += " from 様式21HF3N as tb1"
        ' With an inner join, an insurer missing from either table is skipped and no row is
        ' created for it.
        strSQL += " inner join 様式21HF32N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        strSQL += " "
        ' The year is compared as a quoted literal while the prefecture number below is unquoted,
        ' the same way each key is written in the per-row lookup filters.
        strSQL += " where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSQL += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is embedded as a literal so one statement serves both modes. A value of 0 limits
        ' the rows to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every insurer whose 保険者マスタ SEL is 1. Any other
        ' value matches no row, and the function still returns True.
        strSQL += " and  (( " & gikbn1.ToString & " = 0 "
        ' Mode 0 narrows the selection to the single insurer held in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ within the
        ' chosen year and prefecture.
        strSQL += " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") "
        ' Mode 1 does not use gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ; which insurers are processed depends only on the
        ' master table.
        strSQL += " or  ( " & gikbn1.ToString & "= 1 "
        ' The subquery is compared as a scalar, so 保険者マスタ must hold at most one row per TCD and
        ' HCD.
        strSQL += " and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号 "
        ' When no 保険者マスタ row exists for an insurer, the subquery yields NULL, the comparison is
        ' not true, and that insurer is excluded in mode 1.
        strSQL += " and  HCD = tb1.保険者番号)  = 1)) "

        ' The Try spans the SELECT and every UPDATE, so a failure on any insurer ends the loop;
        ' rows already updated earlier in the loop are not revisited here.
        Try
            dR = db.ExecuteSql2(strSQL)

            ' With no matching pair the loop is skipped entirely and the function still reports
            ' success.
            If dR.HasRows Then
                ' Each iteration handles one insurer: nine lookups in other tables, then two
                ' UPDATE statements, all issued while this reader stays positioned on the current
                ' row.
                While dR.Read
                    ' wネン is a Date, so the filter strings below carry its culture-dependent text
                    ' form. The lookups in 様式21HF1N, 様式21HF2N and 算定省令 rely on that text matching
                    ' the stored year.
                    Dim wネン As Date = dR("tb1_年度")
                    ' The prefecture and insurer numbers are Decimal and are concatenated unquoted
                    ' into each lookup filter.
                    Dim wﾄﾄ As Decimal = dR("tb1_都道府県番号")
                    Dim wホ As Decimal = dR("tb1_保険者番号")

                    ' Column suffix n (01 to 04) always uses level n. Level 1 gives 7/10, 5/10 and
                    ' 2/10 of the base. Level 2 gives 6/10, 4/10 and 0. Any other value, including
                    ' 3 and 0, gives 5/10, 3/10 and 0.
                    Dim W出力基準1 As Decimal = Refer2("様式21HF1N", "H04101", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, "")
                    Dim W出力基準2 As Decimal = Refer2("様式21HF1N", "H04102", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, "")
                    Dim W出力基準3 As Decimal = Refer2("様式21HF1N", "H04103", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, "")
                    Dim W出力基準4 As Decimal = Refer2("様式21HF1N", "H04104", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, "")

                    ' H071xx feeds H078xx to H080xx, and H081xx feeds H088xx to H090xx. No base
                    ' column appears in either SET list, so rerunning with unchanged inputs writes
                    ' the same figures.
                    Dim dH07101 As Decimal = dR("tb1_H07101")
                    Dim dH07102 As Decimal = dR("tb1_H07102")
                    Dim dH07103 As Decimal = dR("tb1_H07103")
                    Dim dH07104 As Decimal = dR("tb1_H07104")
                    Dim dH08101 As Decimal = dR("tb1_H08101")
                    Dim dH08102 As Decimal = dR("tb1_H08102")
                    Dim dH08103 As Decimal = dR("tb1_H08103")
                    Dim dH08104 As Decimal = dR("tb1_H08104")

                    ' The same rule applies to the 様式21HF32N groups: H091xx feeds H098xx to
                    ' H100xx, and H101xx feeds H108xx to H110xx.
                    Dim d遊戯保健師Ｂ1 As Decimal = dR("tb2_H09101")
                    Dim d遊戯保健師Ｂ2 As Decimal = dR("tb2_H09102")
                    Dim d遊戯保健師Ｂ3 As Decimal = dR("tb2_H09103")
                    Dim d遊戯保健師Ｂ4 As Decimal = dR("tb2_H09104")
                    Dim d遊戯保健師Ｃ1 As Decimal = dR("tb2_H10101")
                    Dim d遊戯保健師Ｃ2 As Decimal = dR("tb2_H10102")
                    Dim d遊戯保健師Ｃ3 As Decimal = dR("tb2_H10103")
                    Dim d遊戯保健師Ｃ4 As Decimal = dR("tb2_H10104")

                    '３面
                    strSQL = "UPDATE 様式21HF3N SET "

                    ' Text fields are copied from 様式21HF2N for the same insurer. Single quotes are
                    ' doubled so each value stays one SQL string literal.
                    strSQL &= " H01001 =  '" & Replace(Refer("様式21HF2N", "H01001", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, ""), "'", "''") & "'"
                    ' H01002 to H01004 follow the same copy-and-quote pattern as H01001, each with
                    ' its own lookup against the same filter.
                    strSQL &= ",H01002 =  '" & Replace(Refer("様式21HF2N", "H01002", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, ""), "'", "''") & "'"
                    strSQL &= ",H01003 =  '" & Replace(Refer("様式21HF2N", "H01003", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, ""), "'", "''") & "'"
                    strSQL &= ",H01004 =  '" & Replace(Refer("様式21HF2N", "H01004", "年度 = '" & wネン & "' And 都道府県番号 = " & wﾄﾄ & " And 保険者番号 = " & wホ, ""), "'", "''") & "'"


                    ' The flag comes from 様式21HF32N but also governs every column of 様式21HF3N.
                    ' When it is 1, each column is written back with its current value, so manual
                    ' figures survive a rerun.
                    strSQL &= ",H07801 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07801"),
                        If(W出力基準1 = 1, dH07101 * 7 / 10,
                        If(W出力基準1 = 2, dH07101 * 6 / 10,
                        dH07101 * 5 / 10))), 0, 2)
                    ' Suffix 02 pairs base H07102 with W出力基準2; pairing a base and a level from
                    ' different suffixes would shift figures between columns.
                    strSQL &= ",H07802 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07802"),
                        If(W出力基準2 = 1, dH07102 * 7 / 10,
                        If(W出力基準2 = 2, dH07102 * 6 / 10,
                        dH07102 * 5 / 10))), 0, 2)
                    strSQL &= ",H07803 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07803"),
                        If(W出力基準3 = 1, dH07103 * 7 / 10,
                        If(W出力基準3 = 2, dH07103 * 6 / 10,
                        dH07103 * 5 / 10))), 0, 2)
                    strSQL &= ",H07804 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07804"),
                        If(W出力基準4 = 1, dH07104 * 7 / 10,
                        If(W出力基準4 = 2, dH07104 * 6 / 10,
                        dH07104 * 5 / 10))), 0, 2)
                    ' The second column of the group takes 5/10, 4/10 or 3/10; with the base of 33
                    ' at level 1 it gets 16.5.
                    strSQL &= ",H07901 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07901"),
                        If(W出力基準1 = 1, dH07101 * 5 / 10,
                        If(W出力基準1 = 2, dH07101 * 4 / 10,
                        dH07101 * 3 / 10))), 0, 2)
                    strSQL &= ",H07902 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07902"),
                        If(W出力基準2 = 1, dH07102 * 5 / 10,
                        If(W出力基準2 = 2, dH07102 * 4 / 10,
                        dH07102 * 3 / 10))), 0, 2)
                    strSQL &= ",H07903 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07903"),
                        If(W出力基準3 = 1, dH07103 * 5 / 10,
                        If(W出力基準3 = 2, dH07103 * 4 / 10,
                        dH07103 * 3 / 10))), 0, 2)
                    strSQL &= ",H07904 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H07904"),
                        If(W出力基準4 = 1, dH07104 * 5 / 10,
                        If(W出力基準4 = 2, dH07104 * 4 / 10,
                        dH07104 * 3 / 10))), 0, 2)
                    ' The third column of each group is nonzero only at level 1. For a base of 40
                    ' the three columns are 28, 20 and 8 at level 1; 24, 16 and 0 at level 2; and
                    ' 20, 12 and 0 otherwise.
                    strSQL &= ",H08001 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08001"),
                        If(W出力基準1 = 1, dH07101 * 2 / 10,
                        0)), 0, 2)
                    ' Only W出力基準2 = 1 yields a nonzero H08002; level 2 and every other level write
                    ' 0 rather than a fraction.
                    strSQL &= ",H08002 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08002"),
                        If(W出力基準2 = 1, dH07102 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H08003 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08003"),
                        If(W出力基準3 = 1, dH07103 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H08004 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08004"),
                        If(W出力基準4 = 1, dH07104 * 2 / 10,
                        0)), 0, 2)

                    ' H088xx to H090xx repeat the H078xx to H080xx ratios on base H081xx. For a
                    ' base of 12 at level 2 the three columns are 7.2, 4.8 and 0 before cm.Round.
                    strSQL &= ",H08801 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08801"),
                        If(W出力基準1 = 1, dH08101 * 7 / 10,
                        If(W出力基準1 = 2, dH08101 * 6 / 10,
                        dH08101 * 5 / 10))), 0, 2)
                    strSQL &= ",H08802 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08802"),
                        If(W出力基準2 = 1, dH08102 * 7 / 10,
                        If(W出力基準2 = 2, dH08102 * 6 / 10,
                        dH08102 * 5 / 10))), 0, 2)
                    strSQL &= ",H08803 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08803"),
                        If(W出力基準3 = 1, dH08103 * 7 / 10,
                        If(W出力基準3 = 2, dH08103 * 6 / 10,
                        dH08103 * 5 / 10))), 0, 2)
                    strSQL &= ",H08804 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08804"),
                        If(W出力基準4 = 1, dH08104 * 7 / 10,
                        If(W出力基準4 = 2, dH08104 * 6 / 10,
                        dH08104 * 5 / 10))), 0, 2)
                    ' Uses the same per-suffix level as H08801 to H08804, so both column groups
                    ' for one suffix come from the same level.
                    strSQL &= ",H08901 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08901"),
                        If(W出力基準1 = 1, dH08101 * 5 / 10,
                        If(W出力基準1 = 2, dH08101 * 4 / 10,
                        dH08101 * 3 / 10))), 0, 2)
                    strSQL &= ",H08902 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08902"),
                        If(W出力基準2 = 1, dH08102 * 5 / 10,
                        If(W出力基準2 = 2, dH08102 * 4 / 10,
                        dH08102 * 3 / 10))), 0, 2)
                    strSQL &= ",H08903 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08903"),
                        If(W出力基準3 = 1, dH08103 * 5 / 10,
                        If(W出力基準3 = 2, dH08103 * 4 / 10,
                        dH08103 * 3 / 10))), 0, 2)
                    strSQL &= ",H08904 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H08904"),
                        If(W出力基準4 = 1, dH08104 * 5 / 10,
                        If(W出力基準4 = 2, dH08104 * 4 / 10,
                        dH08104 * 3 / 10))), 0, 2)

                    ' As with H080xx, a suffix whose level is not 1 is written as 0 even when its
                    ' base is nonzero.
                    strSQL &= ",H09001 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H09001"),
                        If(W出力基準1 = 1, dH08101 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H09002 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H09002"),
                        If(W出力基準2 = 1, dH08102 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H09003 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H09003"),
                        If(W出力基準3 = 1, dH08103 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H09004 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb1_H09004"),
                        If(W出力基準4 = 1, dH08104 * 2 / 10,
                        0)), 0, 2)

                    ' 算定省令 is keyed on NENDO, TCD and HCD instead of the form's column names. Its
                    ' 基盤 value goes into 省令8条 and is quoted the same way.
                    strSQL &= ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & wネン & "' And TCD = " & wﾄﾄ & " And HCD = " & wホ, ""), "'", "''") & "'"


                    ' Each table is addressed by its own PKSEQ from the join, not by the year and
                    ' insurer keys.
                    strSQL += " where PKSEQ = " & dR("tb1_PKSEQ") & ";"

                    ' For each insurer, the 様式21HF3N update is sent before the 様式21HF32N one,
                    ' while the reader is still open on the joined query.
                    db.ExecuteSql(strSQL)
                    '３面補助
                    strSQL = "UPDATE 様式21HF32N SET "

                    ' In this group, both the manual values and the bases come from tb2 itself.
                    strSQL &= " H09801 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09801"),
                        If(W出力基準1 = 1, d遊戯保健師Ｂ1 * 7 / 10,
                        If(W出力基準1 = 2, d遊戯保健師Ｂ1 * 6 / 10,
                        d遊戯保健師Ｂ1 * 5 / 10))), 0, 2)
                    ' The 様式21HF32N formulas use the same W出力基準 values read from 様式21HF1N for this
                    ' insurer, so both tables share one level per suffix.
                    strSQL &= ",H09802 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09802"),
                        If(W出力基準2 = 1, d遊戯保健師Ｂ2 * 7 / 10,
                        If(W出力基準2 = 2, d遊戯保健師Ｂ2 * 6 / 10,
                        d遊戯保健師Ｂ2 * 5 / 10))), 0, 2)
                    strSQL &= ",H09803 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09803"),
                        If(W出力基準3 = 1, d遊戯保健師Ｂ3 * 7 / 10,
                        If(W出力基準3 = 2, d遊戯保健師Ｂ3 * 6 / 10,
                        d遊戯保健師Ｂ3 * 5 / 10))), 0, 2)
                    strSQL &= ",H09804 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09804"),
                        If(W出力基準4 = 1, d遊戯保健師Ｂ4 * 7 / 10,
                        If(W出力基準4 = 2, d遊戯保健師Ｂ4 * 6 / 10,
                        d遊戯保健師Ｂ4 * 5 / 10))), 0, 2)
                    ' Second column of the Ｂ group: 5/10, 4/10 or 3/10 of d遊戯保健師Ｂn, by the level
                    ' of the same suffix.
                    strSQL &= ",H09901 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09901"),
                        If(W出力基準1 = 1, d遊戯保健師Ｂ1 * 5 / 10,
                        If(W出力基準1 = 2, d遊戯保健師Ｂ1 * 4 / 10,
                        d遊戯保健師Ｂ1 * 3 / 10))), 0, 2)
                    strSQL &= ",H09902 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09902"),
                        If(W出力基準2 = 1, d遊戯保健師Ｂ2 * 5 / 10,
                        If(W出力基準2 = 2, d遊戯保健師Ｂ2 * 4 / 10,
                        d遊戯保健師Ｂ2 * 3 / 10))), 0, 2)
                    strSQL &= ",H09903 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09903"),
                        If(W出力基準3 = 1, d遊戯保健師Ｂ3 * 5 / 10,
                        If(W出力基準3 = 2, d遊戯保健師Ｂ3 * 4 / 10,
                        d遊戯保健師Ｂ3 * 3 / 10))), 0, 2)
                    strSQL &= ",H09904 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H09904"),
                        If(W出力基準4 = 1, d遊戯保健師Ｂ4 * 5 / 10,
                        If(W出力基準4 = 2, d遊戯保健師Ｂ4 * 4 / 10,
                        d遊戯保健師Ｂ4 * 3 / 10))), 0, 2)
                    ' H100xx is the third Ｂ column and, like H080xx, stays 0 unless the level for
                    ' its suffix is 1.
                    strSQL &= ",H10001 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10001"),
                        If(W出力基準1 = 1, d遊戯保健師Ｂ1 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H10002 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10002"),
                        If(W出力基準2 = 1, d遊戯保健師Ｂ2 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H10003 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10003"),
                        If(W出力基準3 = 1, d遊戯保健師Ｂ3 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H10004 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10004"),
                        If(W出力基準4 = 1, d遊戯保健師Ｂ4 * 2 / 10,
                        0)), 0, 2)
                    ' The Ｃ group H108xx to H110xx uses d遊戯保健師Ｃn, read from H101xx, with 7/5/2,
                    ' 6/4/0 or 5/3/0 tenths depending on the level.
                    strSQL &= ",H10801 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10801"),
                        If(W出力基準1 = 1, d遊戯保健師Ｃ1 * 7 / 10,
                        If(W出力基準1 = 2, d遊戯保健師Ｃ1 * 6 / 10,
                        d遊戯保健師Ｃ1 * 5 / 10))), 0, 2)
                    strSQL &= ",H10802 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10802"),
                        If(W出力基準2 = 1, d遊戯保健師Ｃ2 * 7 / 10,
                        If(W出力基準2 = 2, d遊戯保健師Ｃ2 * 6 / 10,
                        d遊戯保健師Ｃ2 * 5 / 10))), 0, 2)
                    strSQL &= ",H10803 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10803"),
                        If(W出力基準3 = 1, d遊戯保健師Ｃ3 * 7 / 10,
                        If(W出力基準3 = 2, d遊戯保健師Ｃ3 * 6 / 10,
                        d遊戯保健師Ｃ3 * 5 / 10))), 0, 2)
                    strSQL &= ",H10804 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10804"),
                        If(W出力基準4 = 1, d遊戯保健師Ｃ4 * 7 / 10,
                        If(W出力基準4 = 2, d遊戯保健師Ｃ4 * 6 / 10,
                        d遊戯保健師Ｃ4 * 5 / 10))), 0, 2)
                    ' For a Ｃ base of 20 at level 3, H10901 is 20 * 3 / 10 = 6 and H11001 is 0.
                    strSQL &= ",H10901 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10901"),
                        If(W出力基準1 = 1, d遊戯保健師Ｃ1 * 5 / 10,
                        If(W出力基準1 = 2, d遊戯保健師Ｃ1 * 4 / 10,
                        d遊戯保健師Ｃ1 * 3 / 10))), 0, 2)
                    strSQL &= ",H10902 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10902"),
                        If(W出力基準2 = 1, d遊戯保健師Ｃ2 * 5 / 10,
                        If(W出力基準2 = 2, d遊戯保健師Ｃ2 * 4 / 10,
                        d遊戯保健師Ｃ2 * 3 / 10))), 0, 2)
                    strSQL &= ",H10903 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10903"),
                        If(W出力基準3 = 1, d遊戯保健師Ｃ3 * 5 / 10,
                        If(W出力基準3 = 2, d遊戯保健師Ｃ3 * 4 / 10,
                        d遊戯保健師Ｃ3 * 3 / 10))), 0, 2)
                    strSQL &= ",H10904 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H10904"),
                        If(W出力基準4 = 1, d遊戯保健師Ｃ4 * 5 / 10,
                        If(W出力基準4 = 2, d遊戯保健師Ｃ4 * 4 / 10,
                        d遊戯保健師Ｃ4 * 3 / 10))), 0, 2)
                    ' This is the last group of the statement; after H11004 only the WHERE clause
                    ' is appended.
                    strSQL &= ",H11001 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H11001"),
                        If(W出力基準1 = 1, d遊戯保健師Ｃ1 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H11002 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H11002"),
                        If(W出力基準2 = 1, d遊戯保健師Ｃ2 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H11003 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H11003"),
                        If(W出力基準3 = 1, d遊戯保健師Ｃ3 * 2 / 10,
                        0)), 0, 2)
                    strSQL &= ",H11004 =  " & cm.Round(If(dR("tb2_入力フラグ") = 1, dR("tb2_H11004"),
                        If(W出力基準4 = 1, d遊戯保健師Ｃ4 * 2 / 10,
                        0)), 0, 2)


                    ' tb2_PKSEQ is the 様式21HF32N key from the same joined row, so this update
                    ' touches the partner of the row updated above.
                    strSQL += " where PKSEQ = " & dR("tb2_PKSEQ") & ";"

                    ' If this statement fails, the 様式21HF3N update for the same insurer has
                    ' already been sent before the exception leaves the loop.
                    db.ExecuteSql(strSQL)
                End While
            End If

            ' Reached only after the reader is exhausted without an exception.
            bRtn = True
        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基021F3続更 " + ex.Message, ex)

        Finally
            ' Runs on success and on failure, so the reader opened for the joined query is
            ' disposed even when an UPDATE throws mid-loop.
            If dR IsNot Nothing Then dR.Dispose()

        End Try

        ' Reached only on the success path, since the Catch always rethrows.
        Return bRtn

    End Function

End Class
