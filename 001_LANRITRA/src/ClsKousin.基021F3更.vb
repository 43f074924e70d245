' Recomputes derived figures on paired rows of 様式21HF3 and 様式21HF32 for the year gﾈﾝﾄﾞ and
' prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, either for one insurer or for every insurer selected in 保険者マスタ. A
' single joined query supplies both rows' keys and source values. For each result row the method
' reads four ratio selectors from 様式21HF1, builds one UPDATE for the tb1 row and one for the tb2
' row, and runs them in that order. When 入力フラグ on the tb2 row is 1, the stored values are written
' back instead of being recomputed. The header text columns and 省令8条 are copied from 様式21HF2 and
' 算定省令 on every pass, whatever the flag.
Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' 様式21HF3データ更新
    ''' </summary>
    Public Function 基021F3更(ByVal gikbn1 As Integer) As Boolean

        ' The reader stays open for the whole loop because each UPDATE takes its keys, flag and
        ' source values from the current record; it is released in Finally.
        Dim RdOdb As OdbcDataReader = Nothing   'データリーダークラス
        ' rtn becomes True only after the loop finishes, and the Catch rethrows, so callers see
        ' either True or an exception, never False.
        Dim rtn = False
        Dim sql As String
        ' sql2 is reused for two statements per row: first the 様式21HF3 update, then the 様式21HF32
        ' update.
        Dim sql2 As String

        ' Every column is aliased with its table prefix because both tables share names such as
        ' PKSEQ and the key columns. The loop reads values only through these aliases, so renaming
        ' an alias here also means changing the matching RdOdb(...) lookups below.
        sql = "select "
        sql += " tb1.PKSEQ as tb1_PKSEQ"
        sql += ",tb2.PKSEQ as tb2_PKSEQ"
        sql += ",tb1.年度 as tb1_年度"
        sql += ",tb1.都道府県番号 as tb1_都道府県番号"
        sql += ",tb1.保険者番号 as tb1_保険者番号"
        sql += ",tb1.H01001 as tb1_H01001"
        sql += ",tb1.H01002 as tb1_H01002"
        sql += ",tb1.H01003 as tb1_H01003"
        sql += ",tb1.H01004 as tb1_H01004"
        sql += ",tb1.H07101 as tb1_H07101"
        sql += ",tb1.H07102 as tb1_H07102"
        sql += ",tb1.H07103 as tb1_H07103"
        sql += ",tb1.H07104 as tb1_H07104"
        sql += ",tb1.H07801 as tb1_H07801"
        sql += ",tb1.H07802 as tb1_H07802"
        sql += ",tb1.H07803 as tb1_H07803"
        sql += ",tb1.H07804 as tb1_H07804"
        sql += ",tb1.H07901 as tb1_H07901"
        sql += ",tb1.H07902 as tb1_H07902"
        sql += ",tb1.H07903 as tb1_H07903"
        sql += ",tb1.H07904 as tb1_H07904"
        sql += ",tb1.H08001 as tb1_H08001"
        sql += ",tb1.H08002 as tb1_H08002"
        sql += ",tb1.H08003 as tb1_H08003"
        sql += ",tb1.H08004 as tb1_H08004"
        sql += ",tb1.H08101 as tb1_H08101"
        sql += ",tb1.H08102 as tb1_H08102"
        sql += ",tb1.H08103 as tb1_H08103"
        sql += ",tb1.H08104 as tb1_H08104"
        sql += ",tb1.H08801 as tb1_H08801"
        sql += ",tb1.H08802 as tb1_H08802"
        sql += ",tb1.H08803 as tb1_H08803"
        sql += ",tb1.H08804 as tb1_H08804"
        sql += ",tb1.H08901 as tb1_H08901"
        sql += ",tb1.H08902 as tb1_H08902"
        sql += ",tb1.H08903 as tb1_H08903"
        sql += ",tb1.H08904 as tb1_H08904"
        sql += ",tb1.H09001 as tb1_H09001"
        sql += ",tb1.H09002 as tb1_H09002"
        sql += ",tb1.H09003 as tb1_H09003"
        sql += ",tb1.H09004 as tb1_H09004"
        sql += ",tb1.省令8条 as tb1_省令8条"
        ' 入力フラグ comes from the tb2 row, but it decides whether the tb1 columns are recomputed as
        ' well as the tb2 ones.
        sql += ",tb2.入力フラグ as tb2_入力フラグ"
        sql += ",tb2.H09101 as tb2_H09101"
        sql += ",tb2.H09102 as tb2_H09102"
        sql += ",tb2.H09103 as tb2_H09103"
        sql += ",tb2.H09104 as tb2_H09104"
        sql += ",tb2.H09801 as tb2_H09801"
        sql += ",tb2.H09802 as tb2_H09802"
        sql += ",tb2.H09803 as tb2_H09803"
        sql += ",tb2.H09804 as tb2_H09804"
        sql += ",tb2.H09901 as tb2_H09901"
        sql += ",tb2.H09902 as tb2_H09902"
        sql += ",tb2.H09903 as tb2_H09903"
        sql += ",tb2.H09904 as tb2_H09904"
        sql += ",tb2.H10001 as tb2_H10001"
        sql += ",tb2.H10002 as tb2_H10002"
        sql += ",tb2.H10003 as tb2_H10003"
        sql += ",tb2.H10004 as tb2_H10004"
        sql += ",tb2.H10101 as tb2_H10101"
        sql += ",tb2.H10102 as tb2_H10102"
        sql += ",tb2.H10103 as tb2_H10103"
        sql += ",tb2.H10104 as tb2_H10104"
        sql += ",tb2.H10801 as tb2_H10801"
        sql += ",tb2.H10802 as tb2_H10802"
        sql += ",tb2.H10803 as tb2_H10803"
        sql += ",tb2.H10804 as tb2_H10804"
        sql += ",tb2.H10901 as tb2_H10901"
        sql += ",tb2.H10902 as tb2_H10902"
        sql += ",tb2.H10903 as tb2_H10903"
        sql += ",tb2.H10904 as tb2_H10904"
        sql += ",tb2.H11001 as tb2_H11001"
        sql += ",tb2.H11002 as tb2_H11002"
        sql += ",tb2.H11003 as tb2_H11003"
        sql += ",tb2.H11004 as tb2_H11004"
        sql += " from 様式21HF3 as tb1"
        ' The inner join pairs each 様式21HF3 row with the 様式21HF32 row that has the same 年度, 都道府県番号
        ' and 保険者番号. A tb1 row without a partner is not returned, so neither table is updated for
        ' it.
        sql += " inner join 様式21HF32 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' gikbn1 is spliced in as a literal, so each branch becomes a constant test. With 0, only
        ' the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is kept. With 1, every insurer is kept whose 保険者マスタ row for the
        ' same TCD and HCD has SEL = 1. Any other value makes both branches false, so no rows come
        ' back and the method still returns True.
        sql += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & _
                " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & " " & _
                " and " & _
                " (( " & gikbn1.ToString() & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString() & ") " & _
                " or  ( " & gikbn1.ToString() & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' RdOdb holds the result of db.ExecuteSql2; if that call throws, RdOdb stays Nothing
            ' and the Finally skips disposal.
            RdOdb = db.ExecuteSql2(sql)
            'データ巡回
            If RdOdb.HasRows = True Then
                ' Each record yields exactly two UPDATE executions, so n joined rows mean 2n
                ' statements.
                While RdOdb.Read
                    ' The three key values are reused to build every Refer2 and Refer filter
                    ' below; 年度 goes through CDate and is then concatenated back into quoted text.
                    Dim nendo = CDate(RdOdb("tb1_年度"))                '年度
                    Dim todou1 = CDec(RdOdb("tb1_都道府県番号"))        '都道府県
                    Dim hoken1 = CDec(RdOdb("tb1_保険者番号"))          '保険者
                    ' The four selectors come from 様式21HF1 for the same keys. Column suffixes 01
                    ' to 04 of every derived field below pair with h0410101 to h0410401 in turn;
                    ' for example, H07803 and H09903 both use h0410301.
                    Dim h0410101 = Refer2("様式21HF1", "H04101", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, "")
                    Dim h0410201 = Refer2("様式21HF1", "H04102", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, "")
                    Dim h0410301 = Refer2("様式21HF1", "H04103", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, "")
                    Dim h0410401 = Refer2("様式21HF1", "H04104", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, "")

                    ' h07 and h08 come from tb1 and drive tb1's derived columns, while h09 and h10
                    ' come from tb2 and drive tb2's. Each goes through CDec, so a NULL source
                    ' column fails here, before either UPDATE for that row is built.
                    Dim h07101 = CDec(RdOdb("tb1_H07101"))
                    Dim h07102 = CDec(RdOdb("tb1_H07102"))
                    Dim h07103 = CDec(RdOdb("tb1_H07103"))
                    Dim h07104 = CDec(RdOdb("tb1_H07104"))

                    Dim h08101 = CDec(RdOdb("tb1_H08101"))
                    Dim h08102 = CDec(RdOdb("tb1_H08102"))
                    Dim h08103 = CDec(RdOdb("tb1_H08103"))
                    Dim h08104 = CDec(RdOdb("tb1_H08104"))

                    ' These tb2 bases feed only the 様式21HF32 statement further down.
                    Dim h09101 = CDec(RdOdb("tb2_H09101"))
                    Dim h09102 = CDec(RdOdb("tb2_H09102"))
                    Dim h09103 = CDec(RdOdb("tb2_H09103"))
                    Dim h09104 = CDec(RdOdb("tb2_H09104"))

                    Dim h10101 = CDec(RdOdb("tb2_H10101"))
                    Dim h10102 = CDec(RdOdb("tb2_H10102"))
                    Dim h10103 = CDec(RdOdb("tb2_H10103"))
                    Dim h10104 = CDec(RdOdb("tb2_H10104"))


                    '更新
                    sql2 = "UPDATE 様式21HF3 SET "

                    ' H01001 to H01004 are overwritten with what Refer returns from 様式21HF2 for
                    ' the same keys. Each single quote is doubled so the value stays inside its
                    ' quoted literal: ab'c becomes ab''c. These copies happen regardless of 入力フラグ.
                    sql2 += " H01001 =  '" & Replace(Refer("様式21HF2", "H01001", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, ""), "'", "''") & "'"
                    sql2 += ",H01002 =  '" & Replace(Refer("様式21HF2", "H01002", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, ""), "'", "''") & "'"
                    sql2 += ",H01003 =  '" & Replace(Refer("様式21HF2", "H01003", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, ""), "'", "''") & "'"
                    sql2 += ",H01004 =  '" & Replace(Refer("様式21HF2", "H01004", "年度 = '" & nendo & "' And 都道府県番号 = " & todou1 & " And 保険者番号 = " & hoken1, ""), "'", "''") & "'"

                    ' First tier of the split: selector 1 takes 7/10 of the base, 2 takes 6/10,
                    ' and any other value 5/10. With 入力フラグ = 1, the current tb1_H07801 is kept
                    ' instead, still passed through CDec and cm.Round(…, 0, 2). For example,
                    ' h07101 = 1000 with h0410101 = 2 gives 600.
                    sql2 += ",H07801 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07801"), If(h0410101 = 1, h07101 * 7 / 10, If(h0410101 = 2, h07101 * 6 / 10, h07101 * 5 / 10)))), 0, 2)
                    sql2 += ",H07802 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07802"), If(h0410201 = 1, h07102 * 7 / 10, If(h0410201 = 2, h07102 * 6 / 10, h07102 * 5 / 10)))), 0, 2)
                    sql2 += ",H07803 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07803"), If(h0410301 = 1, h07103 * 7 / 10, If(h0410301 = 2, h07103 * 6 / 10, h07103 * 5 / 10)))), 0, 2)
                    sql2 += ",H07804 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07804"), If(h0410401 = 1, h07104 * 7 / 10, If(h0410401 = 2, h07104 * 6 / 10, h07104 * 5 / 10)))), 0, 2)

                    ' Second tier, from the same base: 5/10, 4/10 or 3/10. For h07101 = 1000, the
                    ' three selector cases give 500, 400 and 300.
                    sql2 += ",H07901 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07901"), If(h0410101 = 1, h07101 * 5 / 10, If(h0410101 = 2, h07101 * 4 / 10, h07101 * 3 / 10)))), 0, 2)
                    sql2 += ",H07902 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07902"), If(h0410201 = 1, h07102 * 5 / 10, If(h0410201 = 2, h07102 * 4 / 10, h07102 * 3 / 10)))), 0, 2)
                    sql2 += ",H07903 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07903"), If(h0410301 = 1, h07103 * 5 / 10, If(h0410301 = 2, h07103 * 4 / 10, h07103 * 3 / 10)))), 0, 2)
                    sql2 += ",H07904 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H07904"), If(h0410401 = 1, h07104 * 5 / 10, If(h0410401 = 2, h07104 * 4 / 10, h07104 * 3 / 10)))), 0, 2)

                    ' The third tier has a value only when the selector is 1 (2/10 of the base,
                    ' 200 for 1000); selector 2 and every other value store 0. Across the three
                    ' tiers, selector 1 gives 700/500/200, selector 2 gives 600/400/0, and other
                    ' values give 500/300/0.
                    sql2 += ",H08001 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08001"), If(h0410101 = 1, h07101 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H08002 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08002"), If(h0410201 = 1, h07102 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H08003 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08003"), If(h0410301 = 1, h07103 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H08004 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08004"), If(h0410401 = 1, h07104 * 2 / 10, 0))), 0, 2)

                    ' Same first tier as the H078 group, applied to h08101–h08104 instead of
                    ' h07101–h07104.
                    sql2 += ",H08801 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08801"), If(h0410101 = 1, h08101 * 7 / 10, If(h0410101 = 2, h08101 * 6 / 10, h08101 * 5 / 10)))), 0, 2)
                    sql2 += ",H08802 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08802"), If(h0410201 = 1, h08102 * 7 / 10, If(h0410201 = 2, h08102 * 6 / 10, h08102 * 5 / 10)))), 0, 2)
                    sql2 += ",H08803 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08803"), If(h0410301 = 1, h08103 * 7 / 10, If(h0410301 = 2, h08103 * 6 / 10, h08103 * 5 / 10)))), 0, 2)
                    sql2 += ",H08804 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08804"), If(h0410401 = 1, h08104 * 7 / 10, If(h0410401 = 2, h08104 * 6 / 10, h08104 * 5 / 10)))), 0, 2)

                    ' Second tier for the h08 bases, using the same 5/4/3 tenths by selector.
                    sql2 += ",H08901 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08901"), If(h0410101 = 1, h08101 * 5 / 10, If(h0410101 = 2, h08101 * 4 / 10, h08101 * 3 / 10)))), 0, 2)
                    sql2 += ",H08902 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08902"), If(h0410201 = 1, h08102 * 5 / 10, If(h0410201 = 2, h08102 * 4 / 10, h08102 * 3 / 10)))), 0, 2)
                    sql2 += ",H08903 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08903"), If(h0410301 = 1, h08103 * 5 / 10, If(h0410301 = 2, h08103 * 4 / 10, h08103 * 3 / 10)))), 0, 2)
                    sql2 += ",H08904 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H08904"), If(h0410401 = 1, h08104 * 5 / 10, If(h0410401 = 2, h08104 * 4 / 10, h08104 * 3 / 10)))), 0, 2)

                    ' Third tier for the h08 bases: 2/10 only under selector 1, otherwise 0.
                    sql2 += ",H09001 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H09001"), If(h0410101 = 1, h08101 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H09002 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H09002"), If(h0410201 = 1, h08102 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H09003 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H09003"), If(h0410301 = 1, h08103 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H09004 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb1_H09004"), If(h0410401 = 1, h08104 * 2 / 10, 0))), 0, 2)

                    ' 省令8条 is copied from the 基盤 column of 算定省令. That table's key columns are
                    ' NENDO, TCD and HCD rather than the names the 様式 tables use, and the copy is
                    ' made even when 入力フラグ is 1.
                    sql2 += ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & nendo & "' And TCD = " & todou1 & " And HCD = " & hoken1, ""), "'", "''") & "'"
                    ' The tb1 row is targeted by the PKSEQ read through the join, so only the row
                    ' just read is changed.
                    sql2 += " where PKSEQ = " & RdOdb("tb1_PKSEQ") & ";"

                    ' The tb1 update runs before the tb2 update. If it throws, the tb2 update for
                    ' the same row is not attempted and the exception leaves the loop.
                    db.ExecuteSql(sql2)

                    ' The tb2 statement repeats the same three tiers on tb2's own bases. When
                    ' 入力フラグ = 1, the stored tb2 values are written back instead.
                    sql2 = "UPDATE 様式21HF32 SET "
                    sql2 += " H09801 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09801"), If(h0410101 = 1, h09101 * 7 / 10, If(h0410101 = 2, h09101 * 6 / 10, h09101 * 5 / 10)))), 0, 2)
                    sql2 += ",H09802 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09802"), If(h0410201 = 1, h09102 * 7 / 10, If(h0410201 = 2, h09102 * 6 / 10, h09102 * 5 / 10)))), 0, 2)
                    sql2 += ",H09803 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09803"), If(h0410301 = 1, h09103 * 7 / 10, If(h0410301 = 2, h09103 * 6 / 10, h09103 * 5 / 10)))), 0, 2)
                    sql2 += ",H09804 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09804"), If(h0410401 = 1, h09104 * 7 / 10, If(h0410401 = 2, h09104 * 6 / 10, h09104 * 5 / 10)))), 0, 2)

                    ' Second tier for h09101–h09104: 5/10, 4/10 or 3/10 by selector.
                    sql2 += ",H09901 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09901"), If(h0410101 = 1, h09101 * 5 / 10, If(h0410101 = 2, h09101 * 4 / 10, h09101 * 3 / 10)))), 0, 2)
                    sql2 += ",H09902 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09902"), If(h0410201 = 1, h09102 * 5 / 10, If(h0410201 = 2, h09102 * 4 / 10, h09102 * 3 / 10)))), 0, 2)
                    sql2 += ",H09903 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09903"), If(h0410301 = 1, h09103 * 5 / 10, If(h0410301 = 2, h09103 * 4 / 10, h09103 * 3 / 10)))), 0, 2)
                    sql2 += ",H09904 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H09904"), If(h0410401 = 1, h09104 * 5 / 10, If(h0410401 = 2, h09104 * 4 / 10, h09104 * 3 / 10)))), 0, 2)

                    ' Third tier for the h09 bases: 2/10 under selector 1, otherwise 0.
                    sql2 += ",H10001 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10001"), If(h0410101 = 1, h09101 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H10002 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10002"), If(h0410201 = 1, h09102 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H10003 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10003"), If(h0410301 = 1, h09103 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H10004 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10004"), If(h0410401 = 1, h09104 * 2 / 10, 0))), 0, 2)

                    ' First tier again for h10101–h10104, with the same 7/6/5 tenths by selector.
                    sql2 += ",H10801 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10801"), If(h0410101 = 1, h10101 * 7 / 10, If(h0410101 = 2, h10101 * 6 / 10, h10101 * 5 / 10)))), 0, 2)
                    sql2 += ",H10802 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10802"), If(h0410201 = 1, h10102 * 7 / 10, If(h0410201 = 2, h10102 * 6 / 10, h10102 * 5 / 10)))), 0, 2)
                    sql2 += ",H10803 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10803"), If(h0410301 = 1, h10103 * 7 / 10, If(h0410301 = 2, h10103 * 6 / 10, h10103 * 5 / 10)))), 0, 2)
                    sql2 += ",H10804 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10804"), If(h0410401 = 1, h10104 * 7 / 10, If(h0410401 = 2, h10104 * 6 / 10, h10104 * 5 / 10)))), 0, 2)

                    ' Second tier for the h10 bases.
                    sql2 += ",H10901 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10901"), If(h0410101 = 1, h10101 * 5 / 10, If(h0410101 = 2, h10101 * 4 / 10, h10101 * 3 / 10)))), 0, 2)
                    sql2 += ",H10902 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10902"), If(h0410201 = 1, h10102 * 5 / 10, If(h0410201 = 2, h10102 * 4 / 10, h10102 * 3 / 10)))), 0, 2)
                    sql2 += ",H10903 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10903"), If(h0410301 = 1, h10103 * 5 / 10, If(h0410301 = 2, h10103 * 4 / 10, h10103 * 3 / 10)))), 0, 2)
                    sql2 += ",H10904 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H10904"), If(h0410401 = 1, h10104 * 5 / 10, If(h0410401 = 2, h10104 * 4 / 10, h10104 * 3 / 10)))), 0, 2)

                    ' Third tier for the h10 bases; for example, h10101 = 50 with h0410101 = 1
                    ' gives 10, and any other selector gives 0.
                    sql2 += ",H11001 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H11001"), If(h0410101 = 1, h10101 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H11002 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H11002"), If(h0410201 = 1, h10102 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H11003 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H11003"), If(h0410301 = 1, h10103 * 2 / 10, 0))), 0, 2)
                    sql2 += ",H11004 =  " & cm.Round(CDec(If(RdOdb("tb2_入力フラグ") = 1, RdOdb("tb2_H11004"), If(h0410401 = 1, h10104 * 2 / 10, 0))), 0, 2)
                    ' The tb2 row is targeted by its own PKSEQ from the join, not by the shared
                    ' key columns.
                    sql2 += " where PKSEQ = " & RdOdb("tb2_PKSEQ") & ";"
                    db.ExecuteSql(sql2)
                End While

            End If

            ' Also reached when the query returns no rows, so an empty selection counts as
            ' success.
            rtn = True

        Catch ex As Exception
            ' The method name is prefixed and the original exception is kept as InnerException, so
            ' a caller can tell which update routine failed. Rows already updated before the
            ' failure are not reverted by this method.
            Throw New Exception("基021F3更 " & ex.Message, ex)
        Finally
            ' Runs on success and on failure alike, closing the reader that was held open during
            ' the updates.
            If RdOdb IsNot Nothing Then RdOdb.Dispose()
        End Try

        Return rtn
    End Function

End Class
